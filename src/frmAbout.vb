''' <summary>
''' About dialog that fills its labels from assembly attributes and the runtime version when it
''' loads, and shows the order link according to amIADemo. Its Paint handler draws PictureBox1's
''' image as a banner stretched across the full form width, a black rule under it, and an outline
''' from the path getRoundedPathForForm returns.
''' </summary>
Public Class frmAbout

    Private Shared demoCache As Integer = 0

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.lblProductName.Text = VersionInfo.name

    End Sub

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Label1.Visible = True

        Me.PictureBox1.Width = Me.Width

        lblDotNetVer.Text = System.Environment.Version.ToString()

        If Not amIADemo() Then
            Me.LinkLabel2.Visible = False
        Else
            Me.LinkLabel2.Visible = True
        End If

        Dim versionNum As System.Reflection.AssemblyFileVersionAttribute = CType(Attribute.GetCustomAttribute(System.Reflection.Assembly.GetExecutingAssembly, GetType(System.Reflection.AssemblyFileVersionAttribute)), System.Reflection.AssemblyFileVersionAttribute)
        Me.lblVersion.Text = Application.ProductVersion & " (" & versionNum.Version & ")"

        Dim copyright As System.Reflection.AssemblyCopyrightAttribute = CType(Attribute.GetCustomAttribute(System.Reflection.Assembly.GetExecutingAssembly, GetType(System.Reflection.AssemblyCopyrightAttribute)), System.Reflection.AssemblyCopyrightAttribute)
        Me.lblCopyright.Text = copyright.Copyright

        ' These are hidden on every load whatever amIADemo returns, so butClose is the remaining
        ' way to close the dialog.
        pbIcon.Visible = False
        lblName.Visible = False
        butCloseDialog.Visible = False

    End Sub

    ''' <summary>
    ''' Shared so callers can check without creating the form; it always returns True, so LinkLabel2
    ''' is always shown.
    ''' </summary>
    Public Shared Function amIADemo() As Boolean
        Return True
    End Function

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        MidaDex.Browser.Open("http://www.midadex.example/", "for MidaDex Home Page")
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        MidaDex.Browser.Open("http://www.midadex.example/cart/MidaDex-Barcode-Label-Pro-Software-P593.aspx", "to order the standard version")
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        MidaDex.Browser.Open("http://www.galtaren.example", "for GaltaRen Home Page")
    End Sub

    Private Sub butClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClose.Click
        Me.Close()
    End Sub

    Private Sub frmAbout_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' The white fill goes first so any transparent parts of the image show white, and
        ' PictureBox1's height sets how tall the banner is.
        e.Graphics.FillRectangle(Brushes.White, New Rectangle(0, 0, Me.Width, Me.PictureBox1.Height))
        e.Graphics.DrawImage(Me.PictureBox1.Image, New Rectangle(0, 0, Me.Width, Me.PictureBox1.Height))
        ' Draws a 3-pixel rule along the bottom edge of the banner.
        Using linePen As New Pen(Color.Black, 3)
            e.Graphics.DrawLine(linePen, 0, Me.PictureBox1.Height, Me.Width, Me.PictureBox1.Height)
        End Using

        ' Width and height are reduced by 3, the pen width, and the Using block disposes both the
        ' pen and the path after drawing.
        Using outlinePen As New Pen(Color.Black, 3), outlinePath As Drawing2D.GraphicsPath = getRoundedPathForForm(8, Me.Width - 3, Me.Height - 3, True, True, 1)
            e.Graphics.DrawPath(outlinePen, outlinePath)
        End Using
    End Sub

End Class
