' Draws an ellipse or rectangle with a coloured band of fixed width around a filled interior,
' caches that drawing as an EMF+ metafile, and saves or restores its settings as a "Shape" XML
' element. Each property setter clears metaFileValid only when the value really changes.
' validateSettings, which runs on resize, then rebuilds the metafile through updateMetaFile, which
' replays drawSelf onto a metafile canvas. The bluePrint getter and setter mirror each other:
' shape attributes are written or read here, and the nested base element is handed to
' DDSubComponent.
Option Explicit On 

Imports System.Xml
Imports System.Drawing.Imaging

Public Class DDShape
    Inherits DDSubComponent

    Private mborderColor As Color 'outermost color
    Private mShapeColor As Color 'innermost color

    ''' <summary>
    ''' shapeType picks the drawSelf branch; values other than Ellipse and Rectangle only raise a
    ''' message box when drawn.
    ''' </summary>
    Private mShapeType As DDShapes

    ''' <summary>
    ''' Only writes through borderWidth clear metaFileValid, so assigning this public field directly
    ''' leaves the cached metafile unchanged. The value is in points and is turned into device
    ''' pixels in drawSelf.
    ''' </summary>
    Public mborderwidth As Single = 5

    Public Property borderWidth() As Single
        Get
            Return mborderwidth
        End Get

        Set(ByVal Value As Single)
            If mborderwidth <> Value Then
                mborderwidth = Value
                metaFileValid = False
            End If
        End Set
    End Property

    Public Property shapeType() As DDShapes
        Get
            Return mShapeType
        End Get

        Set(ByVal Value As DDShapes)
            If mShapeType <> Value Then
                mShapeType = Value
                metaFileValid = False
            End If
        End Set
    End Property

    Public Property borderColor() As Color
        Get
            Return mborderColor
        End Get

        Set(ByVal Value As Color)
            ' Colours are compared by ARGB value, so assigning a named colour whose ARGB equals
            ' the current one is not a change and keeps the metafile.
            If mborderColor.ToArgb <> Value.ToArgb Then
                mborderColor = Value
                metaFileValid = False
            End If
        End Set
    End Property

    Public Property shapeColor() As Color
        Get
            Return mShapeColor
        End Get

        Set(ByVal Value As Color)
            If mShapeColor.ToArgb <> Value.ToArgb Then
                mShapeColor = Value
                metaFileValid = False
            End If
        End Set
    End Property

    Public Sub New()
        ' Parameterless construction yields a rectangle.
        Me.New(MidaDex.DDShapes.Rectangle)
    End Sub

    Public Sub New(ByVal TypeofShape As DDShapes)

        On Error GoTo genericErrHandler

        'set object type
        shapeType = TypeofShape

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        borderWidth = 1.4173229F
        Exit Sub
genericErrHandler:
        errorOut("DDShape:New", False, True, 0, Nothing)
    End Sub


    ''' <summary>
    ''' The same element name is written by the bluePrint getter and required, case-insensitively,
    ''' by the setter.
    ''' </summary>
    Const mNodeName = "Shape"
    Public Overrides ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property
    Public Overloads Overrides ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As XmlNode
        Get
            On Error GoTo genericErrHandler

            Dim bpDoc As XmlDocument
            Dim bpNode As XmlNode
            Dim bpAttribute As XmlAttribute

            ' The element is created in the parent's own document so that it can be appended to
            ' parentNode.
            bpDoc = parentNode.OwnerDocument
            bpNode = bpDoc.CreateNode(XmlNodeType.Element, mNodeName, "")

            bpAttribute = bpDoc.CreateAttribute("ShapeType")
            ' Through implicit conversion the enum is stored as its integer value, which the
            ' setter reads back with CInt.
            bpAttribute.Value = shapeType
            bpNode.Attributes.Append(bpAttribute)

            bpAttribute = bpDoc.CreateAttribute("ShapeColor")
            ' Colours are saved as signed ARGB integers; Color.FromArgb in the setter restores
            ' them, alpha included.
            bpAttribute.Value = shapeColor.ToArgb
            bpNode.Attributes.Append(bpAttribute)

            bpAttribute = bpDoc.CreateAttribute("BorderColor")
            bpAttribute.Value = borderColor.ToArgb
            bpNode.Attributes.Append(bpAttribute)

            bpAttribute = bpDoc.CreateAttribute("BorderWidth")
            ' Fixing the culture to CI_US, which the setter also uses for parsing, makes the
            ' number text independent of machine settings.
            bpAttribute.Value = borderWidth.ToString(CI_US)
            bpNode.Attributes.Append(bpAttribute)

            bpDoc = Nothing

            ' The element is attached before the base call so the base writes its own child inside
            ' this Shape element; the node the base returns (holder) is not used.
            parentNode.AppendChild(bpNode)

            Dim holder As XmlNode = MyBase.bluePrint(bpNode, True, "")

            Return bpNode

genericErrHandler:
            errorOut("DDShape:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Reads back what the getter writes; the SubComponent child goes to the base.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As XmlNode
        Set(ByVal Value As XmlNode)
            On Error GoTo genericErrHandler
            ' Names are compared upper-cased, so "shape" or "SHAPE" is also accepted.
            If UCase(Value.Name) = UCase(mNodeName) Then
                Dim i As Integer
                ' Each attribute goes through its property setter, so a changed value also clears
                ' metaFileValid; an unknown attribute shows a message and the loop goes on with
                ' the rest.
                For i = 0 To Value.Attributes.Count - 1
                    Select Case UCase(Value.Attributes(i).Name)
                        Case UCase("ShapeType")
                            ' A non-numeric value makes CInt fail and jumps to the error handler,
                            ' skipping the remaining attributes and children.
                            shapeType = CType(CInt(Value.Attributes(i).Value), DDShapes)
                        Case UCase("ShapeColor")
                            shapeColor = Color.FromArgb(CInt(Value.Attributes(i).Value))
                        Case UCase("BorderColor")
                            borderColor = Color.FromArgb(CInt(Value.Attributes(i).Value))
                        Case UCase("BorderWidth")
                            borderWidth = Convert.ToSingle(Value.Attributes(i).Value, CI_US)
                        Case Else
                            MsgBox("Error: " & mNodeName & "-unknown attribute:" & Value.Attributes(i).Name)
                    End Select
                Next
                For i = 0 To Value.ChildNodes.Count - 1
                    ' MyBase.NodeName calls the base class's implementation, not this override, so
                    ' only a child carrying the base element's name is loaded; any other child is
                    ' reported and skipped.
                    If Value.ChildNodes(i).Name = MyBase.NodeName Then
                        MyBase.bluePrint = Value.ChildNodes(i)
                    Else
                        MsgBox(mNodeName & " was unable to parse " & Value.ChildNodes(i).OuterXml & " FOR " & Value.ChildNodes(i).Name & " NODE")
                    End If
                Next
            Else
                MsgBox(mNodeName & " was unable to parse " & Value.InnerXml & " FOR " & Value.Name & " NODE")
            End If
            Exit Property
genericErrHandler:
            errorOut("DDShape:bluePrint", False, True, 0, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Draws at (xOffset, yOffset) in device pixels whatever page unit g uses, then puts back the
    ''' original PageUnit and SmoothingMode so the caller sees g unchanged. The printing flag is not
    ''' read here.
    ''' </summary>
    Public Overrides Sub drawSelf(ByVal g As System.Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        On Error GoTo genericErrHandler
        Dim Height As Single
        Dim Width As Single
        Dim BorderWidthY As Single
        Dim BorderWidthX As Single

        'smooth shapes
        Dim originalSmoothingMode As Drawing2D.SmoothingMode = g.SmoothingMode
        Dim originalUnit As GraphicsUnit = g.PageUnit

        'convert units
        If g.PageUnit = GraphicsUnit.Pixel Then
            'nothing to do here
        ElseIf g.PageUnit = GraphicsUnit.Point Then
            ' Point and Display offsets are converted through RulerConverter to inches and
            ' multiplied by the DPI, because all drawing below works in pixels.
            g.PageUnit = GraphicsUnit.Pixel
            xOffset = RulerConverter.PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
            yOffset = RulerConverter.PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
        ElseIf g.PageUnit = GraphicsUnit.Display Then
            g.PageUnit = GraphicsUnit.Pixel
            xOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
            yOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY
        Else
            ' Any other unit returns before anything is drawn or changed on g.
            MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit)
            Exit Sub
        End If

        'get pixel values
        Width = RulerConverter.PointsToUnits(MyBase.componentWidth, supportedUnits.inch) * g.DpiX
        Height = RulerConverter.PointsToUnits(MyBase.componentHeight, supportedUnits.inch) * g.DpiY
        BorderWidthX = RulerConverter.PointsToUnits(borderWidth, supportedUnits.inch) * g.DpiX
        ' The band uses the horizontal DPI on both axes, so it has the same pixel thickness on
        ' every side even when DpiX and DpiY differ.
        BorderWidthY = BorderWidthX

        'draw shape
        Dim gr As Drawing2D.GraphicsPath
        ' One path collects both figures of a shape, so the second fill acts on their combination.
        gr = New Drawing2D.GraphicsPath
        With g
            Select Case shapeType
                Case DDShapes.Ellipse
                    'set smoothing
                    g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

                    'draw outer shape (fill with color or empty space)
                    gr.AddEllipse(xOffset, yOffset, Width, Height)
                    Dim ellipseFill As New SolidBrush(shapeColor)
                    ' The first fill paints the whole outer figure in shapeColor.
                    .FillPath(ellipseFill, gr)
                    ellipseFill.Dispose()

                    'draw inner shape 
                    gr.AddEllipse(xOffset + BorderWidthX, yOffset + BorderWidthY, Width - BorderWidthX * 2, Height - BorderWidthY * 2)
                    ' The path now holds the outer and inner ellipses. With GraphicsPath's default
                    ' alternate fill mode, FillPath paints only the band between them, so
                    ' shapeColor stays visible inside. For example, a 100x60 px shape with a 2 px
                    ' band has an inner ellipse of 96x56 at +2,+2.
                    Dim ellipseBorder As New SolidBrush(Me.borderColor)
                    .FillPath(ellipseBorder, gr)
                    ellipseBorder.Dispose()

                Case DDShapes.Rectangle

                    'set smoothing
                    Dim rectangleSmoothingMode As Drawing2D.SmoothingMode = g.SmoothingMode
                    ' Anti-aliasing is turned off for rectangles so their edges stay sharp on
                    ' whole pixels.
                    g.SmoothingMode = Drawing2D.SmoothingMode.Default

                    'convert lineWIdth to int
                    BorderWidthX = CInt(BorderWidthX)
                    BorderWidthY = BorderWidthX

                    'draw shape background using path and fillPath (the same was as ellipse above)
                    Dim rectangle As System.Drawing.RectangleF
                    rectangle = New RectangleF(xOffset, yOffset, Width, Height)
                    gr.AddRectangle(rectangle)
                    Dim rectFill As New SolidBrush(Me.shapeColor)
                    g.FillPath(rectFill, gr)
                    rectFill.Dispose()

                    'draw inner shape (using rectangle)
                    Dim rectangle2 As RectangleF
                    rectangle2 = New RectangleF(xOffset + BorderWidthX, yOffset + BorderWidthY, Width - BorderWidthX * 2, Height - BorderWidthY * 2)
                    gr.AddRectangle(rectangle2)
                    Dim rectBorder As New SolidBrush(Me.borderColor)
                    ' As with the ellipse, the alternate fill paints borderColor only between the
                    ' two rectangles and leaves shapeColor inside.
                    .FillPath(rectBorder, gr)
                    rectBorder.Dispose()

                    rectangle = Nothing
                    rectangle2 = Nothing
                    ' This restores the mode saved at the start of this branch; the restore after
                    ' the Select sets it again anyway.
                    g.SmoothingMode = rectangleSmoothingMode

                Case Else
                    ' Nothing is drawn for other types, but the page unit and smoothing are still
                    ' restored below.
                    MsgBox("Error: bad shape type(ddshape-updateMetafile)")
            End Select

        End With
        gr.Dispose()

        'reset smoothing and page units
        g.PageUnit = originalUnit
        g.SmoothingMode = originalSmoothingMode


        Exit Sub

genericErrHandler:
        errorOut("DDShape:drawSelf", False, True, 0, Nothing)
    End Sub

    Protected Overrides Function updateMetaFile() As System.Drawing.Imaging.Metafile
        On Error GoTo genericErrHandler

        If mMetaFile IsNot Nothing Then
            ' The old metafile is disposed first, so mMetaFile refers to a disposed object until
            ' the new one is assigned.
            mMetaFile.Dispose()
        End If

        'get a graphic to base the metafile on
        Dim g As Graphics = Me.CreateGraphics
        ' The control's device context gives the metafile its reference resolution. It must be
        ' released with ReleaseHdc before g is disposed.
        Dim hdc As IntPtr = g.GetHdc

        'create metafile on graphic
        Dim tempMeta As Metafile = New Metafile(hdc, EmfType.EmfPlusOnly)

        'create graphic for drawing
        Dim iGraphic As System.Drawing.Graphics
        ' Drawing at offset 0,0 below places the shape at the metafile's origin.
        iGraphic = Graphics.FromImage(tempMeta)

        'draw to meta file
        drawSelf(iGraphic, 0, 0, False)

        'dispose of graphic for drawing
        iGraphic.Dispose()

        'release and dispose of initial graphic
        g.ReleaseHdc(hdc)
        g.Dispose()

        mMetaFile = tempMeta
        ' Only a completed rebuild marks the cache valid; on error the handler returns Nothing and
        ' leaves metaFileValid as it was.
        metaFileValid = True

        Return tempMeta

genericErrHandler:
        errorOut("DDShape:updateMetaFile", False, True, 0, Nothing)
        Return Nothing
    End Function

    Public Overrides Sub validateSettings()
        On Error GoTo genericErrHandler
        ' stopPaint stays True for the whole rebuild and is cleared once it finishes.
        stopPaint = True
        ' The metafile is rebuilt only when a setter or the loader has marked it stale.
        If metaFileValid = False Then
            updateMetaFile()
        End If
        stopPaint = False
        Exit Sub

genericErrHandler:
        errorOut("DDShape:validateSettings", False, True, 0, Nothing)
    End Sub
    Private Sub DDShape_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        On Error GoTo genericErrHandler
        ' While stopResize is set, resizes are ignored entirely.
        If stopResize Then Exit Sub
        ' Resizing does not clear metaFileValid itself, so this rebuilds only when a property
        ' change has already invalidated the metafile.
        validateSettings()
        Exit Sub
genericErrHandler:
        errorOut("DDShape:DDShape_Resize", False, True, 0, Nothing)
    End Sub

    Private Sub DDShape_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo genericErrHandler
        ' These defaults are applied on Load only to colours that have not been set before then.
        If mborderColor.IsEmpty Then borderColor = Color.Black
        ' Both defaults go through the setters, so applying them also marks the metafile stale.
        If mShapeColor.IsEmpty Then shapeColor = Color.Transparent
        Exit Sub
genericErrHandler:
        errorOut("DDShape:DDShape_Load", False, True, 0, Nothing)
    End Sub

    Dim propertyWindow_DDSubComponent As frmDDShape
    Public Overrides Sub showPropertyWindow()
        On Error GoTo genericErrHandler
        ' A new dialog is built on each call, shown modally with the parent form as owner, and
        ' disposed once it closes.
        propertyWindow_DDSubComponent = New frmDDShape(Me)
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        propertyWindow_DDSubComponent.Dispose()
        Exit Sub
genericErrHandler:
        errorOut("DDShape:showPropertyWindow", False, True, 0, Nothing)
    End Sub
End Class
