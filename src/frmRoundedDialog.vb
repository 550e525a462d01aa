Public Class frmRoundedDialog
  Inherits frmBaseForm

  Public Sub New()
    On Error GoTo eh

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Escape replaces this with Cancel; the close button and a plain Close() leave this value as
    ' set here.
    Me.DialogResult = System.Windows.Forms.DialogResult.OK

    Exit Sub
eh:
    errorOut("frmRoundedDialog:New", False, True, 0, Nothing)
  End Sub

  ''' <summary>
  ''' When False, a press anywhere on the form, icon or caption only moves the window.
  ''' </summary>
  Private _isStrechable As Boolean = False
  Public Property isStrechable() As Boolean
    Get
      Return _isStrechable
    End Get
    Set(value As Boolean)
      _isStrechable = value
    End Set
  End Property

  ''' <summary>
  ''' GetThumbnailImage requires an abort callback; returning False means the thumbnail is never
  ''' abandoned.
  ''' </summary>
  Public Function ThumbnailCallback() As Boolean
    Return False
  End Function

  'tie to the forms load event
  Private Sub frmRoundedDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    On Error GoTo eh
    'copy the parents form icon to this form icon
    If Me.ParentForm IsNot Nothing Then Me.Icon = Me.ParentForm.Icon
    ' This runs at load because a derived form may have a different width than the designer; with
    ' width 701 the button sits at 701 - 16 - 10 = 675.
    butCloseDialog.Left = Me.Width - butCloseDialog.Width - 10
    ' This stretches the caption up to the close button: 675 - 27 = 648.
    lblName.Width = butCloseDialog.Left - lblName.Left
    lblName.Text = Me.Text
    If Me.Icon IsNot Nothing Then
      ' The form icon is scaled down to fit the 24 x 24 picture box.
      pbIcon.Image = Me.Icon.ToBitmap().GetThumbnailImage(pbIcon.Width, pbIcon.Height, AddressOf ThumbnailCallback, IntPtr.Zero)
    End If
    ' Resize only re-rounds while the form is visible, so the first region is set here.
    MAKE_Rounded()

    Exit Sub
eh:
    errorOut("frmRoundedDialog:frmLabelCreationWizard1_Load", False, True, 0, Nothing)
  End Sub

  ' -- setup the Rectangle to be dawn in the Rounded Window
  Protected Function getRoundedPathForForm(ByVal radius As Integer,
                                           ByVal width As Integer, ByVal height As Integer,
                                           ByVal roundTops As Boolean, ByVal roundBottoms As Boolean, Optional offset As Integer = 0) As Drawing2D.GraphicsPath
    ' -- create the Graphics Path
    Dim gp As New Drawing2D.GraphicsPath
    ' -- assign the offests to vars
    Dim offsetX As Integer = offset
    Dim offsetY As Integer = offset
    Dim right As Integer = offsetX + width
    Dim bottom As Integer = offsetY + height
    ' -- rightEdge is the beginning of the rounded right edges
    Dim rightEdge As Integer = right - radius
    ' -- bottomEdge is the beginning of the rounded bottom edges
    Dim bottomEdge As Integer = bottom - radius
    ' -- leftEdge is the end of the upper left rounded edge
    Dim leftEdge As Integer = offsetX + radius
    ' -- topEdge is the end of the rounded top edges
    Dim topEdge As Integer = offsetY + radius
    ' AddArc takes a bounding box, so each corner uses a square of twice the radius, e.g. 20 x 20
    ' for radius 10.
    Dim diameter2 As Integer = radius * 2
    ' -- add the arc to the edge of the rounded top right corner
    Dim topRightEdge As Integer = right - diameter2
    ' -- add the arc to the edge of the rounded bottom right corner
    Dim bottomRightEdge As Integer = bottom - diameter2
    ' -- Start a new shape
    gp.StartFigure()
    ' -- Add the top left arc if rounding top corners
    If roundTops = True Then
      gp.AddArc(offsetX, offsetY, diameter2, diameter2, 180, 90)
    Else
      ' -- Add line from left of top in offsetX and bottom
      gp.AddLine(offsetX, offsetY, leftEdge, offsetY)
      ' -- Add line from left of top in offsetX the left up
      gp.AddLine(offsetX, offsetY, offsetX, topEdge)
    End If
    ' -- Add top of the edge in
    gp.AddLine(leftEdge, offsetY, rightEdge, offsetY)
    ' -- Add the top right arc if rounding top corners
    If roundTops = True Then
      gp.AddArc(topRightEdge, offsetY, diameter2, diameter2, 270, 90)
    Else
      gp.AddLine(rightEdge, offsetY, right, offsetY)
      gp.AddLine(right, offsetY, right, topEdge)
    End If
    ' -- Add the side of the edge down
    gp.AddLine(right, topEdge, right, bottomEdge)
    ' -- Add the bottom right arc if rounding bottom corners
    If roundBottoms = True Then
      ' Both right-hand arcs use the same x, right - diameter, so topRightEdge serves here too.
      gp.AddArc(topRightEdge, bottomRightEdge, diameter2, diameter2, 0, 90)
    Else
      gp.AddLine(right, bottomEdge, right, bottom)
      gp.AddLine(rightEdge, bottom, right, bottom)
    End If
    ' -- Add the bottom of the edge
    gp.AddLine(rightEdge, bottom, leftEdge, bottom)
    ' -- Add the bottom left arc if rounding bottom corners
    If roundBottoms = True Then
      ' Both bottom arcs use the same y, bottom - diameter, so bottomRightEdge serves here too.
      gp.AddArc(offsetX, bottomRightEdge, diameter2, diameter2, 90, 90)
    Else
      gp.AddLine(leftEdge, bottom, offsetX, bottom)
      gp.AddLine(offsetX, bottomEdge, offsetX, bottom)
    End If
    ' -- Add the top of the edge
    gp.AddLine(offsetX, bottomEdge, offsetX, topEdge)
    ' -- Close the shape
    gp.CloseFigure()
    ' -- Return
    Return gp
  End Function

  ' -- Set the object figure; then setup the form region
  Public Sub MAKE_Rounded(Optional useClientSize As Boolean = False)
    On Error GoTo eh
    ' -- create a region object
    Dim r As Integer
    Dim i As Integer
    Dim r1 As Region

    ' -- assign width to width parameter
    r = Me.Width
    ' -- assign the height to height parameter
    i = Me.Height
    If useClientSize = True Then
      r = Me.ClientSize.Width
      i = Me.ClientSize.Height
    End If
    ' The window is clipped to the full outer size with 10 px corners, e.g. 701 x 582.
    r1 = New System.Drawing.Region(getRoundedPathForForm(10, r, i, True, True))
    Me.Region = r1
    ' Refresh repaints the title bar and border against the new outline.
    Me.Refresh()
    Exit Sub
eh:
    errorOut("frmSplash:MAKE_Rounded", False, True, 0, Nothing)
  End Sub

  ' -- ESC Key Handler
  Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
    On Error GoTo eh
    ' -- check if the key = esc and set the Messageboxresults as Cancel
    If e.KeyValue = System.Windows.Forms.Keys.Escape Then
      ' KeyPreview is on, so Escape reaches the form even while a child control has focus.
      Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.Close()
      ' -- check if the key is F1 and then open the Help-file
    ElseIf e.KeyCode = System.Windows.Forms.Keys.F1 Then
      HelpFile.Open()
    End If
    Exit Sub
eh:
    errorOut("frmRoundedDialog:OnKeyUp", False, True, 0, Nothing)
  End Sub

  ' -- create a click event for the linked form window to close
  Private Sub butCloseDialog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCloseDialog.Click
    Me.Close()
  End Sub

  ' -  create an event for turning the close icon into a different color when entered
  Private Sub butCloseDialog_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCloseDialog.MouseEnter
    butCloseDialog.BackColor = Color.DimGray
  End Sub

  ' -- create an event for turning the close icon into a different color when leaved
  Private Sub butCloseDialog_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCloseDialog.MouseLeave
    butCloseDialog.BackColor = Color.White
  End Sub

  ' -- create a blank event so that during runtime no commands will happen when clicking the form header
  Private Sub lblName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblName.Click
  End Sub

  ' -- setup for dragging in the subrutines
  Dim dragging As Boolean = False
  Dim grabPosition As New Point
  Dim originalFrmLocation As New Point
  Dim canStretchRight As Boolean = False
  Dim canStretchBottom As Boolean = False
  Private Sub frmRoundedDialog_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, pbIcon.MouseDown, lblName.MouseDown
    dragging = True
    canStretchRight = False
    canStretchBottom = False
    ' Screen coordinates are used because client coordinates would shift as the form itself moves
    ' under the cursor.
    grabPosition = System.Windows.Forms.Cursor.Position
    originalFrmLocation = Me.Location
    If _isStrechable = True Then
      ' The 7 px bottom-right corner square is tested first so it wins over the 4 px bottom and
      ' right bands; the top and left edges never stretch.
      If e.Location.Y > Me.Height - 7 And e.Location.X > Me.Width - 7 Then
        canStretchRight = True
        canStretchBottom = True
        Me.Cursor = System.Windows.Forms.Cursors.SizeNWSE
      ElseIf e.Location.Y > Me.Height - 4 Then
        canStretchBottom = True
        Me.Cursor = System.Windows.Forms.Cursors.SizeNS
      ElseIf e.Location.X > Me.Width - 4 Then
        canStretchRight = True
        Me.Cursor = System.Windows.Forms.Cursors.SizeWE
      Else
        Me.Cursor = System.Windows.Forms.Cursors.Hand
      End If
    Else
      Me.Cursor = System.Windows.Forms.Cursors.Hand
    End If
  End Sub

  Private Sub frmRoundedDialog_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, pbIcon.MouseUp, lblName.MouseUp
    dragging = False
    canStretchRight = False
    canStretchBottom = False
    Me.Cursor = System.Windows.Forms.Cursors.Default
  End Sub

  Private Sub frmRoundedDialog_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, pbIcon.MouseMove, lblName.MouseMove
    ' Stretching adds only the step since the last move, then resets grabPosition; moving instead
    ' adds the whole offset since the press to originalFrmLocation and never resets grabPosition.
    If dragging = True Then
      If canStretchBottom = True And canStretchRight = True Then
        ' For example, a cursor 5 px right and 2 px down of grabPosition grows the form by 5 x 2
        ' before grabPosition catches up.
        Me.Size = New Size(Me.Width + System.Windows.Forms.Cursor.Position.X - grabPosition.X, Me.Height + System.Windows.Forms.Cursor.Position.Y - grabPosition.Y)
        grabPosition.X = System.Windows.Forms.Cursor.Position.X 'use to remember where on form the mouse grabbed (pe: left up corner)
        grabPosition.Y = System.Windows.Forms.Cursor.Position.Y
      ElseIf canStretchBottom = True Then
        Me.Size = New Size(Me.Width, Me.Height + System.Windows.Forms.Cursor.Position.Y - grabPosition.Y)
        grabPosition.Y = System.Windows.Forms.Cursor.Position.Y
      ElseIf canStretchRight = True Then
        Me.Size = New Size(Me.Width + System.Windows.Forms.Cursor.Position.X - grabPosition.X, Me.Height)
        grabPosition.X = System.Windows.Forms.Cursor.Position.X
      Else
        'if can't stretch, it can be moved 
        Me.Location = New Point(originalFrmLocation.X + System.Windows.Forms.Cursor.Position.X - grabPosition.X, originalFrmLocation.Y + System.Windows.Forms.Cursor.Position.Y - grabPosition.Y)
      End If
    Else
      ' Hover cursors are only changed when stretching is enabled, so a fixed dialog keeps its
      ' normal cursor.
      If _isStrechable = True Then
        If e.Location.Y > Me.Height - 7 And e.Location.X > Me.Width - 7 Then
          Me.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        ElseIf e.Location.Y > Me.Height - 4 Then
          Me.Cursor = System.Windows.Forms.Cursors.SizeNS
        ElseIf e.Location.X > Me.Width - 4 Then
          Me.Cursor = System.Windows.Forms.Cursors.SizeWE
        Else
          Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
      End If
    End If
  End Sub

  ' -- creates the paint drawing
  Private Sub frmRoundedDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    ' This draws the title bar once when the form first appears; the Paint handler covers every
    ' later repaint.
    Dim g As Graphics = Me.CreateGraphics
    paintTiteBar(g)
    g.Dispose()
  End Sub

  ' -- paints the title bar; used by both the shown and paint events
  Private Sub paintTiteBar(g As Graphics)
    ' The title bar ends 3 px below the icon: 3 + 24 + 3 = 30.
    Dim r2 As Integer = pbIcon.Top + pbIcon.Height + 3
    g.FillRectangle(New SolidBrush(Color.White), New Rectangle(0, 0, Me.Width, r2))
    g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
    ' The border is drawn 1 px in and 3 px smaller, with radius 8 inside the 10 px window corners.
    g.DrawPath(New Pen(Color.Black, 3), Me.getRoundedPathForForm(8, Me.ClientSize.Width - 3, Me.Height - 3, True, True, 1))
    g.DrawLine(New Pen(Color.Black, 3), 0, r2, Me.Width, r2)
    ' A 4 px red-to-black strip runs under the title bar line.
    g.FillRectangle(New Drawing2D.LinearGradientBrush(New Point(0, 1), New Point(Me.Width, 1), Color.Red, Color.Black), 1, r2, Me.Width, 4)
  End Sub

  ' -- creates the paint drawing  
  Private Sub frmRoundedDialog_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    paintTiteBar(e.Graphics)
  End Sub

  ' -- resize the paint drawing
  Private Sub frmRoundedDialog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    ' Resize already fires inside InitializeComponent when ClientSize is set, before the form is
    ' shown; the Load handler sets the first region, and this keeps it matched to later sizes.
    If Me.Visible = True Then
      MAKE_Rounded()
    End If
  End Sub
End Class
