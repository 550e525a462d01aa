<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutFree
    Inherits MidaDex.frmAbout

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutFree))
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblProductDesc
        '
        Me.lblProductDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblProductDesc.Location = New System.Drawing.Point(9, 311)
        Me.lblProductDesc.Size = New System.Drawing.Size(454, 66)
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.LinkLabel1.Location = New System.Drawing.Point(15, 75)
        Me.LinkLabel1.Size = New System.Drawing.Size(165, 15)
        '
        'lblVersionLabel
        '
        Me.lblVersionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersionLabel.Location = New System.Drawing.Point(15, 90)
        Me.lblVersionLabel.Size = New System.Drawing.Size(51, 15)
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblVersion.Location = New System.Drawing.Point(105, 90)
        Me.lblVersion.Size = New System.Drawing.Size(264, 15)
        Me.lblVersion.Text = "8.0.50727.867 (2009.10.08)"
        '
        'lblProductName
        '
        Me.lblProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductName.Location = New System.Drawing.Point(15, 60)
        Me.lblProductName.Size = New System.Drawing.Size(354, 15)
        '
        'PictureBox1
        '
        Me.PictureBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.PictureBox1.Size = New System.Drawing.Size(475, 57)
        '
        'tbProductDesc
        '
        Me.tbProductDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.tbProductDesc.Location = New System.Drawing.Point(6, 139)
        Me.tbProductDesc.Size = New System.Drawing.Size(448, 62)
        '
        'Panel1
        '
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Panel1.Location = New System.Drawing.Point(6, 303)
        Me.Panel1.Size = New System.Drawing.Size(460, 2)
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.LinkLabel2.Location = New System.Drawing.Point(9, 224)
        Me.LinkLabel2.Size = New System.Drawing.Size(393, 36)
        '
        'LinkLabel3
        '
        Me.LinkLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.LinkLabel3.Location = New System.Drawing.Point(15, 146)
        Me.LinkLabel3.Size = New System.Drawing.Size(284, 15)
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Label1.Location = New System.Drawing.Point(15, 180)
        Me.Label1.Size = New System.Drawing.Size(219, 12)
        '
        'lblCopyright
        '
        Me.lblCopyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblCopyright.Location = New System.Drawing.Point(15, 123)
        Me.lblCopyright.Size = New System.Drawing.Size(354, 15)
        Me.lblCopyright.Text = "Copyright © 2003-2013 MidaDex.com, Inc."
        '
        'lblDotNetVer
        '
        Me.lblDotNetVer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblDotNetVer.Location = New System.Drawing.Point(105, 107)
        Me.lblDotNetVer.Size = New System.Drawing.Size(264, 15)
        Me.lblDotNetVer.Text = "2.0.50727.4927"
        '
        'butClose
        '
        Me.butClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butClose.Location = New System.Drawing.Point(397, 365)
        Me.butClose.Size = New System.Drawing.Size(66, 23)
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Label2.Location = New System.Drawing.Point(15, 162)
        Me.Label2.Size = New System.Drawing.Size(225, 12)
        '
        'lblDotNetVerlabel
        '
        Me.lblDotNetVerlabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDotNetVerlabel.Location = New System.Drawing.Point(15, 107)
        Me.lblDotNetVerlabel.Size = New System.Drawing.Size(76, 15)
        '
        'LinkLabel4
        '
        Me.LinkLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel4.ForeColor = System.Drawing.Color.White
        Me.LinkLabel4.LinkArea = New System.Windows.Forms.LinkArea(307, 45)
        Me.LinkLabel4.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel4.Location = New System.Drawing.Point(9, 204)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(454, 81)
        Me.LinkLabel4.TabIndex = 21
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = resources.GetString("LinkLabel4.Text")
        Me.LinkLabel4.UseCompatibleTextRendering = True
        '
        'LinkLabel5
        '
        Me.LinkLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel5.ForeColor = System.Drawing.Color.White
        Me.LinkLabel5.LinkArea = New System.Windows.Forms.LinkArea(41, 22)
        Me.LinkLabel5.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel5.Location = New System.Drawing.Point(12, 274)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(457, 26)
        Me.LinkLabel5.TabIndex = 22
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Text = "Any other use requires a purchase of our Barcode Label Software to remain properl" & _
            "y licensed."
        Me.LinkLabel5.UseCompatibleTextRendering = True
        '
        'frmAboutFree
        '
        Me.ClientSize = New System.Drawing.Size(475, 400)
        Me.Controls.Add(Me.LinkLabel5)
        Me.Controls.Add(Me.LinkLabel4)
        Me.MaximumSize = New System.Drawing.Size(475, 400)
        Me.MinimumSize = New System.Drawing.Size(475, 400)
        Me.Name = "frmAboutFree"
        Me.Controls.SetChildIndex(Me.tbProductDesc, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.LinkLabel2, 0)
        Me.Controls.SetChildIndex(Me.lblProductDesc, 0)
        Me.Controls.SetChildIndex(Me.LinkLabel1, 0)
        Me.Controls.SetChildIndex(Me.lblVersionLabel, 0)
        Me.Controls.SetChildIndex(Me.lblVersion, 0)
        Me.Controls.SetChildIndex(Me.lblProductName, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.LinkLabel3, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.lblCopyright, 0)
        Me.Controls.SetChildIndex(Me.lblDotNetVerlabel, 0)
        Me.Controls.SetChildIndex(Me.lblDotNetVer, 0)
        Me.Controls.SetChildIndex(Me.LinkLabel4, 0)
        Me.Controls.SetChildIndex(Me.LinkLabel5, 0)
        Me.Controls.SetChildIndex(Me.butClose, 0)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
End Class
