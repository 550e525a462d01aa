' A base dialog for the label-creation wizard steps: a title panel, a content panel and
' Next/Cancel buttons inside a window clipped to a rounded rectangle. The wizardMode property
' picks between a borderless wizard page and a fixed dialog without the title strip, and the
' layout for that mode is applied on Load or when the mode changes while visible. Next calls the
' overridable validateData and closes with OK only when it returns True. Cancel and Escape close
' with Cancel. Callers read DialogResult and GoNext afterwards.
Imports MidaDex.General
Public Class frmLabelCreationWizardTemplate

    Public Sub New()
        MyBase.New()
On Error GoTo errorhandler
        ' Set before InitializeComponent so the designer's pixel sizes are kept unscaled, which
        ' the panel-height arithmetic in sizeWizardMode relies on.
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        InitializeComponent()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Exit Sub
errorhandler:
        errorOut("frmLabelCreationWizardTemplate:New", False, True, 0, Nothing)
    End Sub

#Region "Declarations"
    ''' <summary>
    ''' Starts True and stays True after a validated Next. Cancel, Escape and butFinish_Click set it
    ''' False.
    ''' </summary>
    Public GoNext As Boolean = True
    Private mWizardName As String
    Private mWizardDescription As String
#End Region

#Region "Labels"
    Private Sub frmLabelCreationWizardTemplate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
On Error GoTo errorhandler
        If Not Me.ParentForm Is Nothing Then Me.Icon = Me.ParentForm.Icon

        ' Stretching the panels to the form first means wizard mode's Me.Height = pnlForm.Height
        ' keeps the designed height.
        pnlForm.Width = Width
        pnlForm.Height = Height
        pnlTitle.Width = Width

        ' Puts pnlForm at the bottom of the z-order so pnlTitle is drawn over it.
        pnlForm.SendToBack()
        ' The wizardMode setter resizes only while Visible, so Load applies the layout for the
        ' current mode here.
        sizeWizardMode(Me.wizardMode)

        ' Runs after sizeWizardMode so the clipping region matches the final height.
        MAKE_Rounded()
        Exit Sub
errorhandler:
        errorOut("frmLabelCreationWizardTemplate:frmLabelCreationWizard1_Load", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Builds a closed outline with origin 0,0. Each corner is either a 90-degree arc in a d-by-d
    ''' box or two straight segments. Example: radius 10, width 300, height 200 gives d=20,
    ''' LeftPlus=290, TopPlus=190, RightMinus=10, BottomMinus=10, LP2=280, TP2=180, so the top-left
    ''' arc sits in (0,0,20,20) and the top-right arc in (280,0,20,20).
    ''' </summary>
    Protected Function getRoundedPathForForm(ByVal radius As Integer, ByVal width As Integer, ByVal height As Integer, ByVal roundTops As Boolean, ByVal roundBottoms As Boolean) As System.Drawing.Drawing2D.GraphicsPath
        Dim path As System.Drawing.Drawing2D.GraphicsPath = New System.Drawing.Drawing2D.GraphicsPath
        '
        Dim Left As Integer = 0
        Dim Top As Integer = 0
        Dim Right As Integer = Left + width
        Dim Bottom As Integer = Top + height
        Dim LeftPlus As Integer = Right - radius
        Dim TopPlus As Integer = Bottom - radius
        Dim RightMinus As Integer = Left + radius
        Dim BottomMinus As Integer = Top + radius
        Dim d As Integer = radius * 2
        Dim LP2 As Integer = Right - d
        Dim TP2 As Integer = Bottom - d
        '
        path.StartFigure()
        If (roundTops) Then
            path.AddArc(Left, Top, d, d, 180, 90)
        Else
            path.AddLine(Left, Top, RightMinus, Top)
            path.AddLine(Left, Top, Left, BottomMinus)
        End If
        'top line
        path.AddLine(RightMinus, Top, LeftPlus, Top)
        '
        'top-right corner
        If (roundTops) Then
            path.AddArc(LP2, Top, d, d, 270, 90)
        Else
            path.AddLine(LeftPlus, Top, Right, Top)
            path.AddLine(Right, Top, Right, BottomMinus)
        End If
        'right line
        path.AddLine(Right, BottomMinus, Right, TopPlus)
        '
        'bottom-right corner
        If (roundBottoms) Then
            path.AddArc(LP2, TP2, d, d, 0, 90)
        Else
            path.AddLine(Right, TopPlus, Right, Bottom)
            path.AddLine(LeftPlus, Bottom, Right, Bottom)
        End If
        'bottom line:
        path.AddLine(LeftPlus, Bottom, RightMinus, Bottom)
        'bottom-left corner
        If (roundBottoms) Then
            path.AddArc(Left, TP2, d, d, 90, 90)
        Else
            path.AddLine(RightMinus, Bottom, Left, Bottom)
            path.AddLine(Left, TopPlus, Left, Bottom)
        End If
        'left line
        path.AddLine(Left, TopPlus, Left, BottomMinus)
        '
        path.CloseFigure()
        '
        Return path
    End Function
    '
    Public Sub MAKE_Rounded()
On Error GoTo errorhandler
        ' The region is built from the size at the time of the call, so call this again after the
        ' form's size changes.
        Dim path As System.Drawing.Drawing2D.GraphicsPath = getRoundedPathForForm(10, Me.Width, Me.Height, True, True)
        Dim r As Region = New Region(path)
        Me.Region = r

        Exit Sub
errorhandler:
        errorOut("frmSplash:MAKE_Rounded", False, True, 0, Nothing)
    End Sub


#End Region


#Region "Properties"

    Public Property WizardName() As String
        Get
            WizardName = mWizardName
        End Get
        Set(ByVal Value As String)
            mWizardName = Value
            lblName.Text = Value
        End Set
    End Property
    Public Property WizardDescription() As String
        Get
            WizardDescription = mWizardDescription
        End Get
        Set(ByVal Value As String)
            mWizardDescription = Value
            lblDescription.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Any border style other than FixedDialog reads as wizard mode.
    ''' </summary>
    Public Property wizardMode() As Boolean
        Get
            If Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog Then Return False
            Return True
        End Get
        Set(ByVal Value As Boolean)
            If Not Value Then
                Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog

            Else
                Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            End If

            If Me.Visible Then _
                sizeWizardMode(Value)
        End Set
    End Property

    ''' <summary>
    ''' Non-wizard mode subtracts the title height from the current values, so each call with False
    ''' shrinks again. For example, Height 400 with a 60-pixel title becomes 340, then 280. Wizard
    ''' mode sets absolute values instead.
    ''' </summary>
    Private Sub sizeWizardMode(ByVal wm As Boolean)
        If Not wm Then
            butNext.Text = "OK"
            Me.Height = Me.Height - pnlTitle.Height
            pnlForm.Top = pnlForm.Top - pnlTitle.Height
            pnlTitle.Visible = False
        Else
            pnlForm.Top = 0
            pnlTitle.Visible = True
            Me.Height = pnlForm.Height
            Me.Text = "New Label Wizard"
        End If
    End Sub


#End Region

#Region "Sizing and Navigation"
''' <summary>
''' The base version shows a message and returns the default False, so Next never closes the form
''' unless a derived form overrides this and returns True.
''' </summary>
Public Overridable Function validateData() As Boolean
On Error GoTo errorhandler
    MsgBox("In a perfect world this would be a abstract class(MustInherit) and this function would be overridden")
Exit Function
errorhandler:
    errorOut("frmLabelCreationWizardTemplate:validateData", False, True, 0, Nothing)
End Function

    Private Sub butNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butNext.Click
On Error GoTo errorhandler
        Me.Cursor = Cursors.WaitCursor

        ' On failure the form stays open and only the cursor is restored.
        If validateData() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            GoNext = True
            Me.Close()
        End If
        Me.Cursor = Cursors.Default
        Exit Sub
errorhandler:
        errorOut("frmLabelCreationWizardTemplate:butNext_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Validates like Next but closes with Abort, letting callers tell finishing apart from Cancel,
    ''' which also leaves GoNext False.
    ''' </summary>
    Private Sub butFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
On Error GoTo errorhandler
        If validateData() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            GoNext = False
            Me.Close()


        End If
        Exit Sub
errorhandler:
        errorOut("frmLabelCreationWizardTemplate:butFinish_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
On Error GoTo errorhandler
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        GoNext = False
        Me.Close()
        Exit Sub
errorhandler:
        errorOut("frmLabelCreationWizardTemplate:butCancel_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' MyBase.OnKeyUp is not called, so handlers attached to this form's KeyUp event are not
    ''' raised.
    ''' </summary>
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)

On Error GoTo errorhandler
        If e.KeyValue = Keys.Escape Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            GoNext = False
            Me.Close()
    ElseIf e.KeyCode = Keys.F1 Then
      HelpFile.Open()
        End If
        Exit Sub
errorhandler:
        errorOut("frmLabelCreationWizardTemplate:OnKeyUp", False, True, 0, Nothing)
    End Sub

#End Region

#Region "Paint"
    Private Sub pnlTitle_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlTitle.Paint

        e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        ' Paints a red-to-black gradient strip, left to right, along the title panel's bottom 8
        ' pixels. The part of the rectangle below the panel edge is clipped.
        e.Graphics.FillRectangle(New System.Drawing.Drawing2D.LinearGradientBrush(New Point(0, pnlTitle.Height - 8), New Point(pnlTitle.Width, pnlTitle.Height - 8), Color.Red, Color.Black), 0, pnlTitle.Height - 8, pnlTitle.Width, pnlTitle.Height - 8)
        ' Only the top corners are rounded. The width is reduced by 3 so the 3-pixel pen stays
        ' inside the panel.
        e.Graphics.DrawPath(New Pen(Color.Black, 3.0!), getRoundedPathForForm(8, pnlTitle.Width - 3, pnlTitle.Height, True, False))

    End Sub
    Private Sub pnlForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlForm.Paint
        e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        ' Both sides are reduced by 3 so the 3-pixel pen's right and bottom edges are not clipped.
        e.Graphics.DrawPath(New Pen(Color.Black, 3.0!), getRoundedPathForForm(8, pnlForm.Width - 3, pnlForm.Height - 3, True, False))
    End Sub
#End Region
End Class
