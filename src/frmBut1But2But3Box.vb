' Modal three-button message box. The constructor measures the message wrapped by a DDText and
' grows the form, moving the buttons down if the text needs the room. It then calls ShowDialog, so
' construction blocks until the window closes. Each button stores its choice in result before
' closing, and callers read it through But1But2But3Result after the constructor returns. The Paint
' handler draws the wrapped text kept in newMessage under the icon. YesNoAlwaysBox builds the box
' with Yes, No and Always labels, reads the result and disposes the form.
Imports MidaDex.ID
Public Class frmBut1But2But3Box

    Private ts As SizeF
    Private newMessage As String

    Public Enum But1But2But3Results
        None
        But1
        But2
        But3
    End Enum

    Public Sub New(ByVal message As String, ByVal but1Text As String, ByVal but2Text As String, ByVal but3Text As String, Optional ByVal title As String = "")
        MyBase.New()
        Me.InitializeComponent()

        If title = "" Then title = VersionInfo.name
        Me.Text = title
        Dim g As Graphics = Me.CreateGraphics()
        Dim t As DDText = New DDText
        ' componentWidth is in points: the form width less 20 px, turned into inches by DpiX and
        ' then into points. A 300 px form at 96 DPI gives 210.
        t.componentWidth = ((Me.Width - 20) / g.DpiX) * 72
        t.mFont = New Font("Arial", 8)
        t.AutoSizeHorizontally = False
        t.AutoWordWrap = True
        t.Value(1) = message
        ' Fills ts with the measured size and newMessage with the wrapped text that Paint draws.
        t.getSizeAndValue(g, ts, newMessage, 2)
        ' The message goes below the title bar of frmRoundedDialog, which ends 3 px under the icon.
        ts.Height += pbIcon.Bottom + 3
        t.Dispose()
        ' The form only grows. With text 40 high (ts 70 with the title bar) and buttons 25 high,
        ' Height becomes 145 and the buttons sit at 90.
        If Me.Height < ts.Height + 50 + Button1.Height Then
            Me.Height = CInt(ts.Height) + 50 + Button1.Height
            Button1.Top = CInt(ts.Height) + 20
            Button2.Top = CInt(ts.Height) + 20
            Button3.Top = CInt(ts.Height) + 20
        End If
        g.Dispose()


        Button1.Text = but1Text
        Button2.Text = but2Text
        Button3.Text = but3Text
        Me.CenterToScreen()
        Me.ShowDialog()
    End Sub

    Public Sub New(ByVal message As String, Optional ByVal title As String = "")
        ' Uses Yes, No and Always as the button labels.
        Me.New(message, "Yes", "No", "Always", title)
    End Sub

    Private Sub YesNoAlwayBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim sf As New StringFormat(StringFormatFlags.FitBlackBox)
        sf = StringFormat.GenericTypographic
        sf.Alignment = StringAlignment.Near
        e.Graphics.DrawString(Me.newMessage, New Font("Arial", 8), New SolidBrush(Color.Black), 10, pbIcon.Bottom + 13, sf)
    End Sub

    Public Shared Function YesNoAlwaysBox(ByVal message As String, Optional ByVal title As String = "") As But1But2But3Results
        Dim f As New frmBut1But2But3Box(message, "Yes", "No", "Always", title)
        ' result is still None if the window is closed without using a button.
        YesNoAlwaysBox = f.But1But2But3Result
        f.Dispose()
    End Function

    Private result As But1But2But3Results
    Public ReadOnly Property But1But2But3Result() As But1But2But3Results
        Get
            Return result
        End Get
    End Property

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        result = But1But2But3Results.But1
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        result = But1But2But3Results.But2
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        result = But1But2But3Results.But3
        Me.Close()
    End Sub
End Class
