<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDDImage
    Inherits frmDDLinkedSubComponent

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo ErrorHandler
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
        Exit Sub
ErrorHandler:
        errorOut("frmDDImage:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents butBrowse As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.butBrowse = New System.Windows.Forms.Button
        Me.gbStandardValue.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbStandardValue: the standard value is the image file
        '
        Me.gbStandardValue.Controls.Add(Me.butBrowse)
        Me.gbStandardValue.Text = "Image File"
        Me.ToolTip1.SetToolTip(Me.gbStandardValue, "The image file shown by this component")
        '
        'tx_SV_StandardValue
        '
        Me.tx_SV_StandardValue.AcceptsReturn = False
        Me.tx_SV_StandardValue.Multiline = False
        Me.tx_SV_StandardValue.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.tx_SV_StandardValue.Size = New System.Drawing.Size(332, 20)
        Me.ToolTip1.SetToolTip(Me.tx_SV_StandardValue, "The path of the image file")
        '
        'butBrowse
        '
        Me.butBrowse.Location = New System.Drawing.Point(252, 48)
        Me.butBrowse.Name = "butBrowse"
        Me.butBrowse.Size = New System.Drawing.Size(90, 25)
        Me.butBrowse.TabIndex = 1
        Me.butBrowse.Text = "Browse..."
        Me.ToolTip1.SetToolTip(Me.butBrowse, "Choose the image file")
        '
        'frmDDImage
        '
        Me.Name = "frmDDImage"
        Me.Text = "Image Properties"
        Me.gbStandardValue.ResumeLayout(False)
        Me.gbStandardValue.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
