Partial Class DDImage
    Inherits DDLinkedSubComponent

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorH
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        Exit Sub
errorH:
        errorOut("DDImage:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(112, 104)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'DDImage
        '
        Me.componentID = 2
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.PictureBox1})
        Me.Name = "DDImage"
        Me.Size = New System.Drawing.Size(168, 128)
        ToolTip1.SetToolTip(Me, "Image component")
        Me.ResumeLayout(False)

    End Sub

End Class
