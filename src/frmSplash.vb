''' <summary>
''' Shows an elliptical splash window for a few timer ticks and then hides it. Load clips the window
''' to an ellipse, shows it and starts Timer1, whose ticks repaint and finally hide the form. The
''' icon is drawn by hand in Paint and when the form becomes visible, with a black oval outline.
''' </summary>
Public Class frmSplash
    ''' <summary>
    ''' Compared with a tick count, so the time shown depends on Timer1's interval; with ticks &gt;
    ''' 2 the form hides on the third tick.
    ''' </summary>
    Private Const secondsDisplayed As Integer = 2
    Private grphPath As System.Drawing.Drawing2D.GraphicsPath = Nothing
    Private ticks As Integer

    Sub New()
        On Error GoTo pageError
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Exit Sub
pageError:
        Debugger.errorOut("frmSplash:New", False, True, 0, Nothing)
    End Sub

    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo pageError
        ' The picture box only supplies the image and its bounds; the icon is drawn in Paint and
        ' VisibleChanged.
        pbIcon.Visible = False
        MAKE_Rounded()
        Me.Visible = True
        Me.Timer1.Enabled = True
        Exit Sub
pageError:
        Debugger.errorOut("frmSplash:frmSplash_Load", False, True, 0, Nothing)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error GoTo pageError
        ticks += 1
        Me.Refresh()
        If ticks > secondsDisplayed Then
            Me.Timer1.Enabled = False
            Me.Visible = False
        End If
        Exit Sub
pageError:
        Debugger.errorOut("frmSplash:Timer1_Tick", False, True, 0, Nothing)
    End Sub

    Private Sub frmSplash_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        e.Graphics.PageUnit = GraphicsUnit.Pixel
        ' Scaled by 96/DPI: at 120 DPI a Left of 100 becomes 80.
        e.Graphics.DrawImage(Me.pbIcon.Image, CInt(Me.pbIcon.Left * 96 / e.Graphics.DpiX), CInt(Me.pbIcon.Top * 96 / e.Graphics.DpiY), CInt(Me.pbIcon.Width * 96 / e.Graphics.DpiX), CInt(Me.pbIcon.Height * 96 / e.Graphics.DpiY))
        Using blackPen As New Pen(Color.Black, 4)
            ' Outlines the client area, while MAKE_Rounded clips to the full window size.
            e.Graphics.DrawEllipse(blackPen, New Rectangle(0, 0, CInt(Me.ClientSize.Width * 96 / e.Graphics.DpiX), CInt(Me.ClientSize.Height * 96 / e.Graphics.DpiY)))
        End Using
    End Sub
    Private Sub frmSplash_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            Dim g As Graphics
            ' Draws at once, without waiting for a Paint message.
            g = Me.CreateGraphics
            g.PageUnit = GraphicsUnit.Pixel
            g.DrawImage(Me.pbIcon.Image, CInt(Me.pbIcon.Left * 96 / g.DpiX), CInt(Me.pbIcon.Top * 96 / g.DpiY), CInt(Me.pbIcon.Width * 96 / g.DpiX), CInt(Me.pbIcon.Height * 96 / g.DpiY))
            g.Dispose()
        End If
    End Sub

    ''' <summary>Clips the window to the ellipse that Paint outlines.</summary>
    Private Sub MAKE_Rounded()
        grphPath = New System.Drawing.Drawing2D.GraphicsPath()
        grphPath.AddEllipse(New Rectangle(0, 0, Me.Width, Me.Height))
        Me.Region = New Region(grphPath)
    End Sub
End Class
