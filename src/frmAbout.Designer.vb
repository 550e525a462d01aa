<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
    Inherits frmRoundedDialog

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.lblProductDesc = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.lblVersionLabel = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblProductName = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tbProductDesc = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblDotNetVer = New System.Windows.Forms.Label()
        Me.lblDotNetVerlabel = New System.Windows.Forms.Label()
        Me.butClose = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblProductDesc
        '
        Me.lblProductDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductDesc.ForeColor = System.Drawing.Color.White
        Me.lblProductDesc.Location = New System.Drawing.Point(11, 322)
        Me.lblProductDesc.Name = "lblProductDesc"
        Me.lblProductDesc.Size = New System.Drawing.Size(459, 76)
        Me.lblProductDesc.TabIndex = 0
        Me.lblProductDesc.Text = resources.GetString("lblProductDesc.Text")
        '
        'LinkLabel1
        '
        Me.LinkLabel1.ActiveLinkColor = System.Drawing.Color.Black
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.ForeColor = System.Drawing.Color.White
        Me.LinkLabel1.LinkArea = New System.Windows.Forms.LinkArea(12, 27)
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel1.Location = New System.Drawing.Point(17, 86)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(220, 19)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Visit us at http://www.midadex.example"
        Me.LinkLabel1.UseCompatibleTextRendering = True
        '
        'lblVersionLabel
        '
        Me.lblVersionLabel.AutoSize = True
        Me.lblVersionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersionLabel.ForeColor = System.Drawing.Color.White
        Me.lblVersionLabel.Location = New System.Drawing.Point(17, 112)
        Me.lblVersionLabel.Name = "lblVersionLabel"
        Me.lblVersionLabel.Size = New System.Drawing.Size(59, 15)
        Me.lblVersionLabel.TabIndex = 5
        Me.lblVersionLabel.Text = "Version:"
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.White
        Me.lblVersion.Location = New System.Drawing.Point(122, 112)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(308, 17)
        Me.lblVersion.TabIndex = 6
        Me.lblVersion.Text = "version"
        '
        'lblProductName
        '
        Me.lblProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductName.ForeColor = System.Drawing.Color.White
        Me.lblProductName.Location = New System.Drawing.Point(17, 69)
        Me.lblProductName.Name = "lblProductName"
        Me.lblProductName.Size = New System.Drawing.Size(413, 17)
        Me.lblProductName.TabIndex = 7
        Me.lblProductName.Text = "MidaDex.com® Barcode Label Software©"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(480, 66)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'tbProductDesc
        '
        Me.tbProductDesc.BackColor = System.Drawing.Color.Gray
        Me.tbProductDesc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbProductDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbProductDesc.Location = New System.Drawing.Point(7, 189)
        Me.tbProductDesc.Multiline = True
        Me.tbProductDesc.Name = "tbProductDesc"
        Me.tbProductDesc.Size = New System.Drawing.Size(460, 60)
        Me.tbProductDesc.TabIndex = 9
        Me.tbProductDesc.WordWrap = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(7, 308)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(460, 1)
        Me.Panel1.TabIndex = 10
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.ForeColor = System.Drawing.Color.White
        Me.LinkLabel2.LinkArea = New System.Windows.Forms.LinkArea(116, 10)
        Me.LinkLabel2.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel2.Location = New System.Drawing.Point(11, 262)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(459, 41)
        Me.LinkLabel2.TabIndex = 12
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "NOTICE: This is a demo version of the MidaDex Barcode Label Software.  To pu" & _
            "rchase a license, please visit the order page."
        Me.LinkLabel2.UseCompatibleTextRendering = True
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel3.ForeColor = System.Drawing.Color.White
        Me.LinkLabel3.LinkArea = New System.Windows.Forms.LinkArea(46, 19)
        Me.LinkLabel3.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel3.Location = New System.Drawing.Point(11, 197)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(378, 19)
        Me.LinkLabel3.TabIndex = 13
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Application Developed For MidaDex.com By GaltaRen.com"
        Me.LinkLabel3.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(11, 227)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(289, 15)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Barcode Generation Powered By MidaDex.com"
        '
        'lblCopyright
        '
        Me.lblCopyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyright.ForeColor = System.Drawing.Color.White
        Me.lblCopyright.Location = New System.Drawing.Point(17, 150)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(413, 17)
        Me.lblCopyright.TabIndex = 16
        Me.lblCopyright.Text = "Copyright"
        '
        'lblDotNetVer
        '
        Me.lblDotNetVer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDotNetVer.ForeColor = System.Drawing.Color.White
        Me.lblDotNetVer.Location = New System.Drawing.Point(122, 131)
        Me.lblDotNetVer.Name = "lblDotNetVer"
        Me.lblDotNetVer.Size = New System.Drawing.Size(308, 17)
        Me.lblDotNetVer.TabIndex = 18
        Me.lblDotNetVer.Text = ".net version"
        '
        'lblDotNetVerlabel
        '
        Me.lblDotNetVerlabel.AutoSize = True
        Me.lblDotNetVerlabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDotNetVerlabel.ForeColor = System.Drawing.Color.White
        Me.lblDotNetVerlabel.Location = New System.Drawing.Point(17, 131)
        Me.lblDotNetVerlabel.Name = "lblDotNetVerlabel"
        Me.lblDotNetVerlabel.Size = New System.Drawing.Size(89, 15)
        Me.lblDotNetVerlabel.TabIndex = 17
        Me.lblDotNetVerlabel.Text = ".Net Version:"
        '
        'butClose
        '
        Me.butClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butClose.BackColor = System.Drawing.Color.White
        Me.butClose.ForeColor = System.Drawing.Color.Black
        Me.butClose.Location = New System.Drawing.Point(396, 388)
        Me.butClose.Name = "butClose"
        Me.butClose.Size = New System.Drawing.Size(77, 26)
        Me.butClose.TabIndex = 19
        Me.butClose.Text = "Close"
        Me.butClose.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(11, 211)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(298, 15)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Menu display derived from officeribbon.codeplex.com"
        '
        'frmAbout
        '
        Me.ClientSize = New System.Drawing.Size(480, 431)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.butClose)
        Me.Controls.Add(Me.lblDotNetVer)
        Me.Controls.Add(Me.lblDotNetVerlabel)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tbProductDesc)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblProductName)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblVersionLabel)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.lblProductDesc)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(480, 431)
        Me.MinimumSize = New System.Drawing.Size(480, 431)
        Me.Name = "frmAbout"
        Me.Text = "About"
        Me.Controls.SetChildIndex(Me.LinkLabel2, 0)
        Me.Controls.SetChildIndex(Me.lblProductDesc, 0)
        Me.Controls.SetChildIndex(Me.LinkLabel1, 0)
        Me.Controls.SetChildIndex(Me.lblVersionLabel, 0)
        Me.Controls.SetChildIndex(Me.lblVersion, 0)
        Me.Controls.SetChildIndex(Me.lblProductName, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.tbProductDesc, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.LinkLabel3, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.lblCopyright, 0)
        Me.Controls.SetChildIndex(Me.lblDotNetVerlabel, 0)
        Me.Controls.SetChildIndex(Me.lblDotNetVer, 0)
        Me.Controls.SetChildIndex(Me.butClose, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents lblProductDesc As System.Windows.Forms.Label
    Protected WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Protected WithEvents lblVersionLabel As System.Windows.Forms.Label
    Protected WithEvents lblVersion As System.Windows.Forms.Label
    Protected WithEvents lblProductName As System.Windows.Forms.Label
    Protected WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Protected WithEvents tbProductDesc As System.Windows.Forms.TextBox
    Protected WithEvents Panel1 As System.Windows.Forms.Panel
    Protected WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Protected WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Protected WithEvents Label1 As System.Windows.Forms.Label
    Protected WithEvents lblCopyright As System.Windows.Forms.Label
    Protected WithEvents lblDotNetVer As System.Windows.Forms.Label
    Protected WithEvents butClose As System.Windows.Forms.Button
    Protected WithEvents Label2 As System.Windows.Forms.Label
    Protected WithEvents lblDotNetVerlabel As System.Windows.Forms.Label
End Class
