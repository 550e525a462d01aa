''' <summary>
''' Base property dialog of every label item: position, size and angle on tpPosition, the anchor on
''' tpAnchor. The controls show the item in its document's units; nothing reaches the item until
''' Apply or OK runs applyAll. Derived pages fill and apply their own tabs, then call the base.
''' </summary>
Public Class frmDDSubComponent
    Protected myDDSubComponent As DDSubComponent
    ''' <summary>
    ''' Anchor chosen on tpAnchor, held here until Apply.
    ''' </summary>
    Private mAnchorH As AnchorStyles
    Private mAnchorV As AnchorStyles

    Public Sub New()
        MyBase.New()
        On Error GoTo ErrorHandler
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Exit Sub
ErrorHandler:
        errorOut("frmDDSubComponent:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Only the reference is kept, so Apply changes the caller's item itself. The pages are filled
    ''' when the dialog becomes visible.
    ''' </summary>
    Public Sub New(ByVal c As DDSubComponent)
        Me.New()
        myDDSubComponent = c
    End Sub

    Public Overridable Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        On Error GoTo ErrorHandler
        With myDDSubComponent
            nbLeft.Text = CStr(.PointsToUnits(.componentLeft))
            nbTop.Text = CStr(.PointsToUnits(.componentTop))
            nbWidth.Text = CStr(.PointsToUnits(.componentWidth))
            nbHeight.Text = CStr(.PointsToUnits(.componentHeight))
            lblLeftUnits.Text = .UnitsName
            lblTopUnits.Text = .UnitsName
            lblWidthUnits.Text = .UnitsName
            lblHeightUnits.Text = .UnitsName

            ' The list holds 0, 90, 180 and 270 in that order; any other angle selects nothing.
            Select Case .Angle
                Case RotationAngles.angle_0
                    cmbAngle.SelectedIndex = 0
                Case RotationAngles.angle_90
                    cmbAngle.SelectedIndex = 1
                Case RotationAngles.angle_180
                    cmbAngle.SelectedIndex = 2
                Case RotationAngles.angle_270
                    cmbAngle.SelectedIndex = 3
                Case Else
                    cmbAngle.SelectedIndex = -1
            End Select

            mAnchorH = .anchoring_h
            mAnchorV = .anchoring_v
            showAnchor()

            PictureBox1.Image = .getBMP()
        End With
        Exit Sub
ErrorHandler:
        errorOut("frmDDSubComponent:ReInitializePropertyPageValues", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Writes position, size, angle and anchor back to the item, converting the boxes from the
    ''' document's units to points. A size box that a page has disabled (the size follows the
    ''' content) is not written.
    ''' </summary>
    Protected Overridable Sub applyAll()
        On Error GoTo ErrorHandler
        With myDDSubComponent
            .anchoring_h = mAnchorH
            .anchoring_v = mAnchorV

            .componentLocation = New exactPoint(.UnitsToPoints(CSng(nbLeft.Text)), .UnitsToPoints(CSng(nbTop.Text)))
            If nbWidth.Enabled And CSng(nbWidth.Text) > 0 Then .componentWidth = .UnitsToPoints(CSng(nbWidth.Text))
            If nbHeight.Enabled And CSng(nbHeight.Text) > 0 Then .componentHeight = .UnitsToPoints(CSng(nbHeight.Text))

            If cmbAngle.SelectedIndex <> -1 Then
                Dim newAngle As RotationAngles = CType(CInt(cmbAngle.Text), RotationAngles)
                If .Angle <> newAngle Then .Angle = newAngle
            End If

            .metaFileValid = False
            .validateSettings()
        End With
        Exit Sub
ErrorHandler:
        errorOut("frmDDSubComponent:applyAll", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The chosen anchor button is shown pressed in the highlight colour.
    ''' </summary>
    Private Sub showAnchor()
        For Each b As Button In GroupBox1.Controls
            b.BackColor = SystemColors.Control
        Next
        anchorButton(mAnchorH, mAnchorV).BackColor = SystemColors.Highlight
    End Sub

    Private Function anchorButton(ByVal h As AnchorStyles, ByVal v As AnchorStyles) As Button
        If v = AnchorStyles.Top Then
            If h = AnchorStyles.Left Then Return butAnchorTopLeft
            If h = AnchorStyles.Right Then Return butAnchorTopRight
            Return butAnchorTopCenter
        ElseIf v = AnchorStyles.Bottom Then
            If h = AnchorStyles.Left Then Return butAnchorBottomLeft
            If h = AnchorStyles.Right Then Return butAnchorBottomRight
            Return butAnchorBottomCenter
        Else
            If h = AnchorStyles.Left Then Return butAnchorMiddleLeft
            If h = AnchorStyles.Right Then Return butAnchorMiddleRight
            Return butAnchorMiddleCenter
        End If
    End Function

    Private Sub butAnchor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butAnchorTopLeft.Click, butAnchorTopCenter.Click, butAnchorTopRight.Click, butAnchorMiddleLeft.Click, butAnchorMiddleCenter.Click, butAnchorMiddleRight.Click, butAnchorBottomLeft.Click, butAnchorBottomCenter.Click, butAnchorBottomRight.Click
        ' The button's name gives the row (Top, Middle, Bottom) and the column (Left, Center, Right).
        Dim name As String = CType(sender, Button).Name
        If name.StartsWith("butAnchorTop") Then
            mAnchorV = AnchorStyles.Top
        ElseIf name.StartsWith("butAnchorBottom") Then
            mAnchorV = AnchorStyles.Bottom
        Else
            mAnchorV = AnchorStyles.None
        End If
        If name.EndsWith("Left") Then
            mAnchorH = AnchorStyles.Left
        ElseIf name.EndsWith("Right") Then
            mAnchorH = AnchorStyles.Right
        Else
            mAnchorH = AnchorStyles.None
        End If
        showAnchor()
    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        On Error GoTo ErrorHandler
        butApply_Click(sender, e)
        Me.Close()
        Exit Sub
ErrorHandler:
        errorOut("frmDDSubComponent:butOK_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The item's state is recorded for undo before any page writes to it; then the canvas is
    ''' redrawn with the new settings.
    ''' </summary>
    Private Sub butApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butApply.Click
        On Error GoTo ErrorHandler
        Me.Cursor = Cursors.WaitCursor
        Dim canvas As DDCanvas = myDDSubComponent.getCanvas
        If canvas IsNot Nothing Then canvas.saveComponentState(myDDSubComponent)
        applyAll()
        If canvas IsNot Nothing Then
            canvas.metaFileValid = False
            canvas.validateSettings(True, True)
            canvas.Refresh()
        End If
        Me.Cursor = Cursors.Default
        Exit Sub
ErrorHandler:
        Me.Cursor = Cursors.Default
        errorOut("frmDDSubComponent:butApply_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.Close()
    End Sub

    Private Sub frmDDSubComponent_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' The dialog may be shown again for the same item, so every showing starts from the item's
        ' present settings and drops edits that were not applied.
        If Me.Visible And myDDSubComponent IsNot Nothing Then ReInitializePropertyPageValues(True)
    End Sub
End Class
