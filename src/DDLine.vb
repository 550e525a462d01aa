''' <summary>
''' Draws one straight line inside its control and keeps its colour, its thickness in points and its
''' angle in degrees in step with the parent DDComponent's two end handles, originPoint and
''' endPoint. Setting lineAngle moves those handles onto the control's box. getBoundingRectangle
''' reads the handles back to recompute mlineAngle and the box the stroke needs. updateMetaFile
''' records drawSelf into a cached metafile sized by that box. Changing the colour, thickness or
''' angle clears metaFileValid, and validateSettings, run on resize, rebuilds the cache only while
''' it is invalid.
''' </summary>
Public Class DDLine
    Private mLineColor As Color = Color.Black
    ''' <summary>
    ''' Stroke width in points; drawSelf and getBoundingRectangle convert it through inches to
    ''' pixels at the target DPI.
    ''' </summary>
    Public mlineThickness As Single = 1
    ''' <summary>
    ''' Angle in degrees; isHorizontal and isVertical test it for exact values, and
    ''' getBoundingRectangle overwrites it from the handle positions without moving the handles.
    ''' </summary>
    Public mlineAngle As Single = 45

    Public Sub New()
        On Error GoTo ErrorHandler
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call

        lineThickness = 1.4173229F
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDLine:New", False, True, 0, Nothing)
    End Sub
    Private Const mNodeName As String = "Line"
    Public Overrides ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property
    ''' <summary>
    ''' While True, drawSelf clamps every end coordinate to the canvas size; updateMetaFile sets it
    ''' only around its own drawSelf call.
    ''' </summary>
    Private cropDrawing As Boolean
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, _
                                                 Optional ByVal includingSubComponents As Boolean = True, _
                                                 Optional ByVal saveLocation As String = "") As System.Xml.XmlNode
        Get
            On Error GoTo ErrorHandler
            Dim graphicNode As System.Xml.XmlNode
            Dim lineNode As System.Xml.XmlNode
            Dim attrib As System.Xml.XmlAttribute
            Dim xmlDoc As System.Xml.XmlDocument = parentNode.OwnerDocument

            ' The Line element is appended to parentNode and then handed to the base getter, so
            ' the base class's node ends up nested inside it, which is the child the setter looks
            ' for.
            lineNode = xmlDoc.CreateNode(Xml.XmlNodeType.Element, mNodeName, "")

            attrib = xmlDoc.CreateAttribute("LineColor")
            ' Colour is stored as its ARGB integer; thickness and angle are formatted with CI_US,
            ' and the setter parses them with the same culture, so the decimal separator
            ' round-trips.
            attrib.Value = Me.lineColor.ToArgb
            lineNode.Attributes.Append(attrib)

            attrib = xmlDoc.CreateAttribute("lineThickness")
            attrib.Value = Me.lineThickness.ToString(CI_US)
            lineNode.Attributes.Append(attrib)

            attrib = xmlDoc.CreateAttribute("LineAngle")
            attrib.Value = Me.lineAngle.ToString(CI_US)
            lineNode.Attributes.Append(attrib)

            xmlDoc = Nothing

            parentNode.AppendChild(lineNode)
            graphicNode = MyBase.bluePrint(lineNode, True, "")

            ' Returns the Line element, not the base node; after an error the handler falls
            ' through and the property returns Nothing.
            Return lineNode
ErrorHandler:
            Debugger.errorOut("DDLine:bluePrint", False, True, 0, Nothing)
        End Get
    End Property
    ''' <summary>
    ''' Reads back what the getter writes. The line angle is applied after the SubComponent child
    ''' has placed and sized the line, because setting it puts the end handles on that box.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As System.Xml.XmlNode
        Set(ByVal Value As System.Xml.XmlNode)
            On Error GoTo ErrorHandler
            ' The element name and the attribute names are matched case-insensitively, but child
            ' nodes are matched to the base NodeName case-sensitively.
            If UCase(Value.Name) = UCase(mNodeName) Then
                Dim i As Integer
                ' Starts from the current angle, so when the attribute is absent the final
                ' assignment changes nothing and the handles stay where the base setter left them.
                Dim newLineAngle As Single = Me.mlineAngle
                For i = 0 To Value.Attributes.Count - 1
                    Select Case UCase(Value.Attributes(i).Name)
                        Case UCase("LineColor")
                            Me.lineColor = Color.FromArgb(CInt(Value.Attributes(i).Value))
                        Case UCase("lineThickness")
                            Me.lineThickness = Convert.ToSingle(Value.Attributes(i).Value, CI_US)
                        Case UCase("LineAngle")
                            newLineAngle = Convert.ToSingle(Value.Attributes(i).Value, CI_US)
                        ' An unknown attribute only shows a message box; the remaining attributes
                        ' and the child nodes are still read.
                        Case Else
                            MsgBox("Error: " & mNodeName & "-unknown attribute:" & Value.Attributes(i).Name)
                    End Select
                Next
                For i = 0 To Value.ChildNodes.Count - 1
                    If Value.ChildNodes(i).Name = MyBase.NodeName Then
                        MyBase.bluePrint = Value.ChildNodes(i)
                    Else
                        MsgBox(mNodeName & " was unable to parse " & Value.ChildNodes(i).OuterXml & " FOR " & Value.ChildNodes(i).Name & " NODE")
                    End If
                Next
                Me.lineAngle = newLineAngle
            Else
                MsgBox(mNodeName & " was unable to parse " & Value.InnerXml & " FOR " & Value.Name & " NODE")
            End If
            Exit Property
ErrorHandler:
            Debugger.errorOut("DDLine:bluePrint", False, True, 0, Nothing)
        End Set
    End Property

    Public Overrides Sub drawSelf(ByVal g As Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        On Error GoTo ErrorHandler
        ' Smoothing and page unit are saved so that both the drawing path and the early return for
        ' missing handles restore them on the caller's Graphics.
        Dim oldSmoothing As Drawing2D.SmoothingMode = g.SmoothingMode
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Dim oldPageUnit As GraphicsUnit = g.PageUnit
        ' Drawing is done in pixels: a Point offset goes points to inches to pixels with the
        ' Graphics DPI, and a Display offset goes first to points. Pixel offsets pass through
        ' unchanged, and any other unit shows a message and aborts.
        Select Case g.PageUnit
            Case GraphicsUnit.Pixel
            Case GraphicsUnit.Point
                g.PageUnit = GraphicsUnit.Pixel
                xOffset = RulerConverter.PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
                yOffset = RulerConverter.PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
            Case GraphicsUnit.Display
                g.PageUnit = GraphicsUnit.Pixel
                xOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
                yOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY
            Case Else
                MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & CStr(g.PageUnit))
                Return
        End Select
        ' Component width and height are in points like the thickness and become pixel sizes; the
        ' pen width uses the vertical DPI.
        Dim realWidthPX As Single = RulerConverter.PointsToUnits(componentWidth, supportedUnits.inch) * g.DpiX
        Dim realHeightPX As Single = RulerConverter.PointsToUnits(componentHeight, supportedUnits.inch) * g.DpiY
        Dim realLineThicknessPX As Single = RulerConverter.PointsToUnits(lineThickness, supportedUnits.inch) * g.DpiY

        Dim originX, originY, endX, endY As Single
        With Me.ParentDDComponent
            'Get ourselves consistent conditions
            If .originPoint Is Nothing Or .endPoint Is Nothing Then
                g.SmoothingMode = oldSmoothing
                g.PageUnit = oldPageUnit
                Return
            End If

            'draw for different combinations of vert/horz & origin / end positions
            If Me.isVertical Then 'vertical

                ' The path lies half a stroke before the offset; the pen spreads evenly on both
                ' sides, so the stroke runs from one full thickness before xOffset up to xOffset.
                originX = (-realLineThicknessPX / 2)
                endX = (-realLineThicknessPX / 2)
                originY = 0
                endY = realHeightPX

            ElseIf Me.isHorizontal Then 'horizontal
                originX = 0
                endX = realWidthPX
                originY = (-realLineThicknessPX / 2)
                endY = (-realLineThicknessPX / 2)

            Else 'angle needed
                'determine x's and y's based on orgin point and end point
                Dim pointRight, pointLeft As DDControlHandles
                ' The handle with the smaller Left is the left end; when the Left values are
                ' equal, the origin is the left end.
                If .originPoint.Left <= .endPoint.Left Then
                    pointRight = .endPoint
                    pointLeft = .originPoint
                Else
                    pointRight = .originPoint
                    pointLeft = .endPoint
                End If
                ' Screen Y grows downward, so a left handle whose Top is no greater than the right
                ' one's gives a stroke from the box's top-left corner to its bottom-right.
                ' Example: left handle at Top 50 and right at Top 10 draws from (0, realHeightPX)
                ' to (realWidthPX, 0).
                If pointLeft.Top <= pointRight.Top Then 'up going to the right
                    originX = 0
                    originY = 0
                    endX = realWidthPX
                    endY = realHeightPX
                Else 'down going to the left
                    originX = 0
                    originY = realHeightPX
                    endX = realWidthPX
                    endY = 0
                End If
            End If
        End With
        ' Keeps both ends inside 0 to the canvas width and 0 to the canvas height; for example, a
        ' vertical line's originX of minus half the stroke becomes 0.
        If cropDrawing Then
            If originX > Me.getCanvas.Width Then
                originX = Me.getCanvas.Width
            End If
            If endX > Me.getCanvas.Width Then
                endX = Me.getCanvas.Width
            End If
            If originX < 0 Then
                originX = 0
            End If
            If endX < 0 Then
                endX = 0
            End If
            If originY > Me.getCanvas.Height Then
                originY = Me.getCanvas.Height
            End If
            If endY > Me.getCanvas.Height Then
                endY = Me.getCanvas.Height
            End If
            If originY < 0 Then
                originY = 0
            End If
            If endY < 0 Then
                endY = 0
            End If
        End If

        ' A new pen is made on each call and disposed before the Graphics settings are restored.
        Dim linePen As New Pen(lineColor, realLineThicknessPX)
        g.DrawLine(linePen, xOffset + originX, yOffset + originY, xOffset + endX, yOffset + endY)
        linePen.Dispose()
        g.SmoothingMode = oldSmoothing
        g.PageUnit = oldPageUnit
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDLine:drawSelf", False, True, 0, Nothing)
    End Sub
    Public Shadows Sub rotate(ByVal angle As Single, ByVal undoing As Boolean)

    End Sub
    ''' <summary>
    ''' Works from the handle locations rather than the stored angle, writes the resulting angle
    ''' back to mlineAngle, and returns a box in pixels at dpi that covers the line plus its
    ''' thickness.
    ''' </summary>
    Public Overloads Function getBoundingRectangle(Optional ByVal dpi As Single = 96) As RectangleF
        Dim x As Single
        Dim y As Single
        Dim height As Single
        Dim width As Single

        Dim thickness As Single = RulerConverter.PointsToUnits(Me.lineThickness, supportedUnits.inch) * dpi


        ''rotate the line thickness
        Dim angle As Integer = 1
        Dim originX, originY, endX, endY As Single
        Dim m, deltaX, deltaY As Single
        Dim theta As Double
        Try
            If ParentDDComponent.originPoint.Left <= ParentDDComponent.endPoint.Left Then
                originX = ParentDDComponent.originPoint.Location.X
                originY = ParentDDComponent.originPoint.Location.Y
                endX = ParentDDComponent.endPoint.Location.X
                endY = ParentDDComponent.endPoint.Location.Y
                If ParentDDComponent.originPoint.Top > ParentDDComponent.endPoint.Top Then angle = -1
            Else
                endX = ParentDDComponent.originPoint.Location.X
                endY = ParentDDComponent.originPoint.Location.Y
                originX = ParentDDComponent.endPoint.Location.X
                originY = ParentDDComponent.endPoint.Location.Y
                If ParentDDComponent.originPoint.Top < ParentDDComponent.endPoint.Top Then angle = -1
            End If
            deltaX = System.Math.Abs(endX - originX)
            deltaY = System.Math.Abs(endY - originY)
            ' Example: left end at (0,20) and right end at (40,0) give angle -1, m = -20/40 = -0.5
            ' and theta = atan(-0.5) ≈ -0.4636 rad, so mlineAngle = 26.57, in lineAngle's 0 to 90
            ' range. Equal X values give an infinite Single slope, and Atan returns pi/2.
            m = CSng(endY - originY) / CSng(endX - originX)
            theta = System.Math.Atan(CDbl(m))
            ' Snaps to exactly ±90 or 0 degrees when the ends lie within half a handle's width or
            ' height of each other, so that isVertical and isHorizontal can match.
            If deltaX < ParentDDComponent.endPoint.Width \ 2 Then
                theta = System.Math.PI / 2
            ElseIf deltaY < ParentDDComponent.endPoint.Height \ 2 Then
                theta = 0
            End If

            mlineAngle = angle * CSng(theta * 180 / System.Math.PI)
        Catch
            theta = System.Math.PI / 2
        End Try
        Dim heightDiff, widthDiff As Single
        ' Half the stroke is projected onto each axis from the slope m, not from the snapped
        ' theta; in the example above, heightDiff ≈ 0.447 and widthDiff ≈ 0.894 times half the
        ' thickness.
        heightDiff = angle * CSng(System.Math.Sin(System.Math.Atan(CDbl(m))) * thickness / 2)
        widthDiff = CSng(System.Math.Cos(System.Math.Atan(CDbl(m))) * thickness / 2)

        x = heightDiff
        y = widthDiff

        ' The box grows by twice each projection, and both sizes are held to at least 1 pixel.
        width = deltaX + (2 * heightDiff)
        height = deltaY + (2 * widthDiff)
        If width < 1 Then width = 1
        If height < 1 Then height = 1
        Return New RectangleF(x, y, width, height)
    End Function
    Protected Overrides Function updateMetaFile() As System.Drawing.Imaging.Metafile
        On Error GoTo ErrorHandler

        ' The previous metafile is disposed before a new one replaces it in mMetaFile.
        If Not Me.mMetaFile Is Nothing Then Me.mMetaFile.Dispose()

        Dim hdcMeta As IntPtr
        Dim mGraphic As Graphics = Me.CreateGraphics
        ' The control's device context serves only as the reference device for the new metafile;
        ' it is released once the drawing is recorded.
        hdcMeta = mGraphic.GetHdc()

        Dim boundingRect As RectangleF = Me.getBoundingRectangle()


        ' The frame starts at the negated bounding offsets and is one pixel larger than the
        ' rounded box in each direction; it records EMF+ records only.
        Dim imgMeta As New System.Drawing.Imaging.Metafile(hdcMeta, New Rectangle(0 - CInt(boundingRect.Left), 0 - CInt(boundingRect.Top), _
        CInt(boundingRect.Width) + 1, CInt(boundingRect.Height) + 1), _
        System.Drawing.Imaging.MetafileFrameUnit.Pixel, System.Drawing.Imaging.EmfType.EmfPlusOnly)


        Dim g As Graphics = Graphics.FromImage(imgMeta)
        ' Drawing with cropDrawing set keeps the recorded stroke within the canvas; the flag is
        ' reset straight after, so later direct drawing is not clamped.
        Me.cropDrawing = True
        Me.drawSelf(g, 0, 0, False)
        Me.cropDrawing = False

        g.Dispose()

        mGraphic.ReleaseHdc(hdcMeta)
        mGraphic.Dispose()
        mGraphic = Nothing

        ' Caches the result and marks it valid, so validateSettings skips rebuilding until a
        ' property setter clears the flag.
        Me.mMetaFile = imgMeta
        Me.metaFileValid = True

        Return imgMeta
ErrorHandler:
        ' Releases the device context and disposes the Graphics if they were obtained; the
        ' function then returns Nothing.
        If Not mGraphic Is Nothing Then
            If hdcMeta <> IntPtr.Zero Then mGraphic.ReleaseHdc(hdcMeta)
            mGraphic.Dispose()
        End If
        Debugger.errorOut("DDLine:updateMetaFile", False, True, 0, Nothing)
    End Function
    Public Overrides Sub validateSettings()
        On Error GoTo ErrorHandler

        'updateMetaFile preconditions
        Me.stopPaint = True ' we don't want to draw and return our settings to realworld
        'updateMetaFile preconditions end

        If Not Me.metaFileValid Then
            Me.updateMetaFile()
        End If

        'updateMetaFile post condtions
        Me.stopPaint = False ' we are done fooling with settings
        'updateMetaFile post corndions end

        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDLine:validateSettings", False, True, 0, Nothing)
    End Sub
    Private Sub DDLine_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        On Error GoTo ErrorHandler
        'We don't want to mess with a 0'd control
        If Me.stopResize Then Return

        ' Resizing by itself does not clear metaFileValid, so this rebuilds the metafile only if a
        ' setting has changed since the last build.
        Me.validateSettings()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDLine:DDLine_Resize", False, True, 0, Nothing)
    End Sub
    Private Sub DDLine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler
        Me.lineColor = Color.Black
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDLine:DDLine_Load", False, True, 0, Nothing)
    End Sub
    Public Property lineThickness() As Single
        Get
            Return Me.mlineThickness
        End Get
        Set(ByVal Value As Single)
            ' Zero becomes 1; other values, including negatives, are kept. Only a real change
            ' updates the minimum size and invalidates the metafile.
            If Value = 0 Then Value = 1
            If Me.mlineThickness <> Value Then
                Me.minimumHeight = Value
                Me.minimumWidth = Value

                Me.mlineThickness = Value
                Me.metaFileValid = False
            End If
        End Set
    End Property
    Public Property lineAngle() As Single
        Get
            Return Me.mlineAngle
        End Get
        Set(ByVal Value As Single)


            ' Only a real change moves the handles, so assigning the angle getBoundingRectangle
            ' just stored in mlineAngle does nothing.
            If Me.mlineAngle <> Value Then
                Me.mlineAngle = Value

                Dim parentComponent As MidaDex.DDComponent
                'Get ourselves consistent conditions
                parentComponent = Me.ParentDDComponent
                Dim newWidth As Integer
                Dim newHeight As Integer
                Dim theta As Double = Value * Math.PI / 180


                Dim g As Graphics
                g = Me.CreateGraphics

                Dim sizeToSetLeft, sizeToSetTop As Integer
                ' Position and size come from pending values when a move or resize awaits the next
                ' drawing, otherwise from the current control. Pending values are converted points
                ' to pixels at the current DPI and zoom; tlDD's size is subtracted from the
                ' position and added to the size.
                If Me.locationToUpdateOnNextDrawing Is Nothing Then
                    sizeToSetLeft = Me.Left
                    sizeToSetTop = Me.Top
                Else
                    sizeToSetLeft = CInt(RulerConverter.PointsToUnits(Me.locationToUpdateOnNextDrawing.x, supportedUnits.inch) * g.DpiX * Me.Zoom - parentComponent.tlDD.Width)
                    sizeToSetTop = CInt(RulerConverter.PointsToUnits(Me.locationToUpdateOnNextDrawing.y, supportedUnits.inch) * g.DpiY * Me.Zoom - parentComponent.tlDD.Height)
                End If
                If Me.sizeToUpdateOnNextDrawing Is Nothing Then
                    newWidth = CInt(RulerConverter.PointsToUnits(Me.componentWidth, supportedUnits.inch) * g.DpiX * Me.Zoom) + parentComponent.tlDD.Width
                    newHeight = CInt(RulerConverter.PointsToUnits(Me.componentHeight, supportedUnits.inch) * g.DpiY * Me.Zoom) + parentComponent.tlDD.Height
                Else
                    newWidth = CInt(RulerConverter.PointsToUnits(Me.sizeToUpdateOnNextDrawing.width, supportedUnits.inch) * g.DpiX * Me.Zoom) + parentComponent.tlDD.Width
                    newHeight = CInt(RulerConverter.PointsToUnits(Me.sizeToUpdateOnNextDrawing.height, supportedUnits.inch) * g.DpiY * Me.Zoom) + parentComponent.tlDD.Height
                End If

                ' Candidate handle positions: the box's corners and edge midpoints, halved with
                ' integer division.
                Dim topLeftPoint As New Point(sizeToSetLeft, sizeToSetTop)
                Dim topRightPoint As New Point(sizeToSetLeft + newWidth, sizeToSetTop)

                Dim botLeftPoint As New Point(sizeToSetLeft, sizeToSetTop + newHeight)
                Dim botRightPoint As New Point(sizeToSetLeft + newWidth, sizeToSetTop + newHeight)

                Dim midLeftPoint As New Point((sizeToSetLeft), sizeToSetTop + newHeight \ 2)
                Dim midRightPoint As New Point(sizeToSetLeft + newWidth, sizeToSetTop + newHeight \ 2)

                Dim midTopPoint As New Point((sizeToSetLeft) + newWidth \ 2, sizeToSetTop)
                Dim midBotPoint As New Point(sizeToSetLeft + newWidth \ 2, sizeToSetTop + newHeight)

                g.Dispose()

                ' Near-vertical when the horizontal extent, |cos| × componentWidth, is under the
                ' thickness. The origin goes to the bottom midpoint if it is closer to that point
                ' than the end handle is, otherwise to the top. Example: Value 90 makes cos almost
                ' 0, so this branch runs for any width.
                If Math.Abs(Math.Cos(theta) * componentWidth) < Me.lineThickness Then
                    If (midBotPoint.X - parentComponent.originPoint.Left) ^ 2 + (midBotPoint.Y - parentComponent.originPoint.Top) ^ 2 < (midBotPoint.X - parentComponent.endPoint.Left) ^ 2 + (midBotPoint.Y - parentComponent.endPoint.Top) ^ 2 Then
                        parentComponent.originPoint.Location = midBotPoint
                        parentComponent.endPoint.Location = midTopPoint
                    Else
                        parentComponent.originPoint.Location = midTopPoint
                        parentComponent.endPoint.Location = midBotPoint
                    End If

                ElseIf Math.Abs(Math.Sin(theta) * componentHeight) < Me.lineThickness Then
                    If (midRightPoint.X - parentComponent.originPoint.Left) ^ 2 + (midRightPoint.Y - parentComponent.originPoint.Top) ^ 2 < (midRightPoint.X - parentComponent.endPoint.Left) ^ 2 + (midRightPoint.Y - parentComponent.endPoint.Top) ^ 2 Then
                        parentComponent.originPoint.Location = midRightPoint
                        parentComponent.endPoint.Location = midLeftPoint
                    Else
                        parentComponent.originPoint.Location = midLeftPoint
                        parentComponent.endPoint.Location = midRightPoint
                    End If

                ElseIf Value < 90 And Value >= 0 Then ' up going to the right
                    parentComponent.originPoint.Location = botLeftPoint
                    parentComponent.endPoint.Location = topRightPoint

                ElseIf Value < 180 And Value > 90 Or Value < -180 And Value > -270 Then 'up going to the left
                    parentComponent.originPoint.Location() = botRightPoint
                    parentComponent.endPoint.Location = topLeftPoint

                ElseIf Value < 270 And Value > 180 Or Value < -90 And Value > -180 Then  'down going to the left
                    parentComponent.originPoint.Location = topRightPoint
                    parentComponent.endPoint.Location = botLeftPoint

                Else 'down going to the right
                    parentComponent.originPoint.Location = topLeftPoint
                    parentComponent.endPoint.Location = botRightPoint

                End If
                parentComponent = Nothing
                Me.metaFileValid = False
            End If
        End Set
    End Property
    Public Property lineColor() As Color
        Get
            Return Me.mLineColor
        End Get
        Set(ByVal Value As Color)
            ' Compared by ARGB value, so a named colour and an unnamed colour with the same
            ' components count as unchanged.
            If Me.mLineColor.ToArgb <> Value.ToArgb Then
                Me.mLineColor = Value
                Me.metaFileValid = False
            End If
        End Set
    End Property
    Public Function isHorizontal() As Boolean
        'Get ourselves consistent conditions
        If Me.ParentDDComponent Is Nothing Then Return False

        ' Exact matches only, so a line counts as horizontal only when its stored angle is exactly
        ' one of these, as getBoundingRectangle produces when it snaps a near-level line.
        Select Case Me.lineAngle
            Case 0, 180, -180, 360
                Return True
            Case Else
                Return False
        End Select
    End Function
    Public Function isVertical() As Boolean
        'Get ourselves consistent conditions
        If Me.ParentDDComponent Is Nothing Then Return False

        ' Same exact-value test as isHorizontal, for the angles getBoundingRectangle snaps to when
        ' the ends are nearly aligned.
        Select Case lineAngle
            Case 90, -90, 270, -270
                Return True
            Case Else
                Return False
        End Select
    End Function
    Private propertyWindow_DDSubComponent As frmDDLine
    Public Overrides Sub showPropertyWindow()
        On Error GoTo ErrorHandler
        ' A new frmDDLine is built on each call and shown modally, owned by the parent form, so
        ' this returns only after the window closes.
        Me.propertyWindow_DDSubComponent = New frmDDLine(Me)
        Me.propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDLine:showPropertyWindow", False, True, 0, Nothing)
    End Sub
End Class
