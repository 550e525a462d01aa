''' <summary>
''' Ruler drawn straight onto the control. Every paint, resize and property change redraws
''' everything.
''' </summary>
Public Class rulerControl

    Public Sub New()
        MyBase.New()
        On Error GoTo ErrorHandler

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.Zoom = 1
        DrawRuler()

        Exit Sub
ErrorHandler:
        errorOut("ruler:New", False, True, 0, Nothing)
    End Sub


    Private x1 As Single
    Private RScale As Single
    Private m_Mode As supportedUnits
    ''' <summary>
    ''' Starts at 1 so the first draw has a usable scale before Zoom is set.
    ''' </summary>
    Private m_Zoom As Single = 1
    Private m_Orientation As asrOrientationConstants


#Region " Properties "
    ''' <summary>
    ''' Zoom multiplies pixels per unit, e.g. 0.5 halves the spacing. Each set redraws at once.
    ''' </summary>
    Public Property Zoom() As Single
        Get
            Return m_Zoom
        End Get
        Set(ByVal Value As Single)
            m_Zoom = Value
            DrawRuler()
        End Set
    End Property
    Public Property RulerMode() As supportedUnits
        Get
            Return m_Mode
        End Get
        Set(ByVal Value As supportedUnits)
            m_Mode = Value
            DrawRuler()
        End Set
    End Property
    Public Property Orientation() As asrOrientationConstants
        Get
            Return m_Orientation
        End Get
        Set(ByVal Value As asrOrientationConstants)
            m_Orientation = Value
            DrawRuler()
        End Set
    End Property
#End Region
    Private Sub DrawRuler()
        On Error GoTo ErrorHandler
        Dim Buffer As Single
        Dim CalcValue As Single
        Dim Multiplier As Integer
        Dim x As Integer
        Dim FontSize As Integer
        Dim F2 As Font

        ' Drawing through CreateGraphics is not retained, which is why the Paint handler redraws
        ' every time.
        Dim g As Graphics = Me.CreateGraphics

        g.Clear(BackColor)

        ' set the page unit
        g.PageUnit = GraphicsUnit.Pixel

        ' get the conversion from the Dpi value
        If m_Orientation = asrOrientationConstants.asrHorizontal Then
            ' Pixels per inch at the current zoom, e.g. 96 dpi at zoom 1 gives 96.
            RScale = g.DpiX * Me.Zoom
        Else
            RScale = g.DpiY * Me.Zoom
        End If

        ' set the units and the multiplier
        If Me.RulerMode = supportedUnits.cm Then
            ' Converts to pixels per centimetre, e.g. 96 / 2.54 is about 37.8, split into 10 ticks
            ' of about 3.78 px. Inches use 8 ticks of 12 px at 96 dpi.
            RScale = RScale / 2.54
            Multiplier = 10
        ElseIf Me.RulerMode = supportedUnits.inch Then
            Multiplier = 8
        Else : MsgBox("Error:RulerControl(DrawRuler)--Unknown units")
        End If

        ' Pixels in each inch * multiplier for each increment
        Buffer = RScale / Multiplier

        ' Create a pen for drawing the short line segments
        Dim aPen As Pen
        aPen = New Pen(Color.Black)

        'Create Font
        If Me.Zoom > 0.25 Then
            ' Zoom above 0.25 uses an 8 pt label font, anything lower uses 6 pt.
            FontSize = 8
        Else : FontSize = 6
        End If

        F2 = New Font("Arial", FontSize)


        ' The first tick sits one subdivision in, so no mark is drawn at the origin.
        Buffer = RScale / Multiplier

        If m_Orientation = asrOrientationConstants.asrHorizontal Then

            ' The size is checked only between whole units, so the last unit's ticks can fall past
            ' the edge and are clipped by GDI+.
            While Buffer < Me.Width

                ' Draw the small lines for the subdivisions
                ' The last line is a bigger line and has the
                ' value for the increment in inches
                For x = 1 To Multiplier
                    ' Draw the larger line with the inch indicator
                    If x = Multiplier Then

                        ' calculate the value of the increment in inches
                        CalcValue = CInt(Buffer / RScale)
                        'draw line and value
                        If Me.Zoom >= 0.5 Or CalcValue Mod 2 = 0 Then
                            ' Below zoom 0.5 only even unit labels are drawn, to keep them from
                            ' crowding.
                            g.DrawLine(aPen, Buffer, 0, Buffer, Me.Height)

                            ' display the current ruller value
                            g.DrawString(CalcValue, F2, Brushes.Black, Buffer, 0)

                        End If


                        ' draw the short line segment
                    ElseIf x = Int(Multiplier * 0.5) And Me.Zoom >= 0.5 Then
                        ' The half-unit tick (4th of 8, 5th of 10) spans half the height, and only
                        ' at zoom 0.5 and above. Other ticks span a third of the height and appear
                        ' only above zoom 0.5, e.g. height 24 draws 24 to 12 and 24 to 16.
                        g.DrawLine(aPen, Buffer, Me.Height, Buffer, CSng(Me.Height / 2))
                    ElseIf Me.Zoom > 0.5 Then
                        g.DrawLine(aPen, Buffer, Me.Height, Buffer, CSng(Me.Height / 1.5))
                    End If


                    ' increment the buffer by one subdivision
                    Buffer = Buffer + (RScale / Multiplier)
                Next x
            End While

        Else

            While Buffer < Me.Height

                ' Draw the small lines for the subdivisions
                ' The last line is a bigger line and has the
                ' value for the increment in inches
                For x = 1 To Multiplier
                    ' Draw the larger line with the inch indicator
                    If x = Multiplier Then

                        ' calculate the value of the increment in inches
                        CalcValue = CInt(Buffer / RScale)
                        'draw line and value
                        If Me.Zoom >= 0.5 Or CalcValue Mod 2 = 0 Then
                            g.DrawLine(aPen, 0, Buffer, Me.Width, Buffer)

                            ' display the current ruller value
                            g.DrawString(CalcValue, F2, Brushes.Black, 0, Buffer)

                        End If

                        ' draw the short line segment
                    ElseIf x = Int(Multiplier * 0.5) And Me.Zoom >= 0.5 Then
                        g.DrawLine(aPen, Me.Width, Buffer, CSng(Me.Width / 2), Buffer)
                    ElseIf Me.Zoom > 0.5 Then
                        g.DrawLine(aPen, Me.Width, Buffer, CSng(Me.Width / 1.5), Buffer)
                    End If

                    ' increment the buffer by one subdivision
                    Buffer = Buffer + (RScale / Multiplier)
                Next x
            End While

        End If

        ' Pen, font and Graphics are created per draw and released here, or each repaint would
        ' leak GDI handles.
        aPen.Dispose()


        F2.Dispose()

        g.Dispose()

        Exit Sub
ErrorHandler:
        errorOut("ruler:DrawRuler", False, True, 0, Nothing)
    End Sub
    Private Sub ruler_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        On Error GoTo ErrorHandler
        'Resize ruler
        DrawRuler()

        Exit Sub
ErrorHandler:
        errorOut("ruler:ruler_Resize", False, True, 0, Nothing)

    End Sub
    Private Sub ruler_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler
        DrawRuler()
        Exit Sub
ErrorHandler:
        errorOut("ruler:ruler_Load", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Redraws on every paint, because nothing drawn through CreateGraphics survives invalidation.
    ''' </summary>
    Private Sub ruler_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        On Error GoTo ErrorHandler
        'Redraw ruler on paint
        DrawRuler()

        Exit Sub
ErrorHandler:
        errorOut("ruler:ruler_Paint", False, True, 0, Nothing)

    End Sub
End Class
