''' <summary>
''' Property dialog of a line: colour, thickness (points) and angle (degrees) on tpLine, plus the
''' position pages. The line's angle replaces the base page's quarter-turn angle.
''' </summary>
Public Class frmDDLine
    ''' <summary>
    ''' Colour picked in the dialog, held back from the line until Apply.
    ''' </summary>
    Private tmpLineColor As Color

    Public Sub New()
        MyBase.New()
        On Error GoTo ErrorHandler
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' A line's direction is edited as its angle in degrees on the line page.
        cmbAngle.Visible = False
        lblAngle.Visible = False
        Exit Sub
ErrorHandler:
        errorOut("frmDDLine:New", False, True, 0, Nothing)
    End Sub

    Public Sub New(ByVal l As DDLine)
        Me.New()
        myDDSubComponent = l
    End Sub

    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then MyBase.ReInitializePropertyPageValues(ParentPagesToo)
        ' No quarter-turn is applied to a line; its angle comes from nbLineAngle.
        cmbAngle.SelectedIndex = -1

        Dim l As DDLine = CType(myDDSubComponent, DDLine)
        tmpLineColor = l.lineColor
        lblLineColorSample.BackColor = tmpLineColor
        nbLineThickness.Text = CStr(l.lineThickness)
        nbLineAngle.Text = CStr(l.lineAngle)
    End Sub

    Protected Overrides Sub applyAll()
        On Error GoTo ErrorHandler
        Dim l As DDLine = CType(myDDSubComponent, DDLine)
        l.lineColor = tmpLineColor
        l.lineThickness = CSng(nbLineThickness.Text)
        l.lineAngle = CSng(nbLineAngle.Text)
        MyBase.applyAll()
        Exit Sub
ErrorHandler:
        errorOut("frmDDLine:applyAll", False, True, 0, Nothing)
    End Sub

    Private Sub butLineColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butLineColor.Click
        ' The picker opens on the pending colour; Cancel keeps it.
        ColorDialog1.Color = tmpLineColor
        If ColorDialog1.ShowDialog(Me) = DialogResult.OK Then
            tmpLineColor = ColorDialog1.Color
            lblLineColorSample.BackColor = tmpLineColor
        End If
    End Sub
End Class
