''' <summary>
''' Property dialog of a shape: rectangle or ellipse, fill and border colour and border width
''' (points) on tpShape, plus the position pages.
''' </summary>
Public Class frmDDShape
    ''' <summary>
    ''' Colours picked in the dialog, held back from the shape until Apply.
    ''' </summary>
    Private tmpShapeColor As Color
    Private tmpBorderColor As Color

    Public Sub New()
        MyBase.New()
        On Error GoTo ErrorHandler
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Exit Sub
ErrorHandler:
        errorOut("frmDDShape:New", False, True, 0, Nothing)
    End Sub

    Public Sub New(ByVal s As DDShape)
        Me.New()
        myDDSubComponent = s
    End Sub

    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then MyBase.ReInitializePropertyPageValues(ParentPagesToo)

        Dim s As DDShape = CType(myDDSubComponent, DDShape)
        rbRectangle.Checked = (s.shapeType = DDShapes.Rectangle)
        rbEllipse.Checked = (s.shapeType = DDShapes.Ellipse)
        tmpShapeColor = s.shapeColor
        tmpBorderColor = s.borderColor
        lblShapeColorSample.BackColor = tmpShapeColor
        lblBorderColorSample.BackColor = tmpBorderColor
        nbBorderWidth.Text = CStr(s.borderWidth)
    End Sub

    Protected Overrides Sub applyAll()
        On Error GoTo ErrorHandler
        Dim s As DDShape = CType(myDDSubComponent, DDShape)
        If rbRectangle.Checked Then s.shapeType = DDShapes.Rectangle
        If rbEllipse.Checked Then s.shapeType = DDShapes.Ellipse
        s.shapeColor = tmpShapeColor
        s.borderColor = tmpBorderColor
        s.borderWidth = CSng(nbBorderWidth.Text)
        MyBase.applyAll()
        Exit Sub
ErrorHandler:
        errorOut("frmDDShape:applyAll", False, True, 0, Nothing)
    End Sub

    Private Sub butShapeColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butShapeColor.Click
        ' The picker opens on the pending colour; Cancel keeps it.
        ColorDialog1.Color = tmpShapeColor
        If ColorDialog1.ShowDialog(Me) = DialogResult.OK Then
            tmpShapeColor = ColorDialog1.Color
            lblShapeColorSample.BackColor = tmpShapeColor
        End If
    End Sub

    Private Sub butBorderColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butBorderColor.Click
        ColorDialog1.Color = tmpBorderColor
        If ColorDialog1.ShowDialog(Me) = DialogResult.OK Then
            tmpBorderColor = ColorDialog1.Color
            lblBorderColorSample.BackColor = tmpBorderColor
        End If
    End Sub
End Class
