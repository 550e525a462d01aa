Imports System.Reflection
Imports System.Xml

' The label canvas driven through its own classes: the add functions, the canvas mouse events
' (MouseDown, MouseMove, MouseUp in canvas pixels at 96 dpi), the arrange and undo commands, and
' the DesignSpace file writer and reader.
Public Class CanvasTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with a fresh design and
    ''' canvas. Initializers run in declaration order, so design exists before canvasOf reads it.
    ''' </summary>
    Private ReadOnly design As New DesignSpace
    Private ReadOnly canvas As DDCanvas = canvasOf(design)

    ''' <summary>
    ''' Takes the canvas of the first DDComponent among the design's direct child controls. Returns
    ''' Nothing when there is none.
    ''' </summary>
    Private Shared Function canvasOf(ByVal d As DesignSpace) As DDCanvas
        For Each c As Control In d.Controls
            If TypeOf c Is DDComponent Then Return CType(c, DDComponent).getCanvas()
        Next
        Return Nothing
    End Function

    Private Sub mouse(ByVal what As String, ByVal x As Integer, ByVal y As Integer)
        ' Invokes Control's protected handler through reflection. Invoke dispatches to the
        ' canvas's override, so its own mouse logic runs, with the left button, one click and no
        ' wheel delta.
        GetType(Control).GetMethod("On" & what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(canvas, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    ' Presses at (x, y), moves in two steps and releases at (x + dx, y + dy).
    Private Sub dragOnCanvas(ByVal x As Integer, ByVal y As Integer, ByVal dx As Integer, ByVal dy As Integer)
        mouse("MouseDown", x, y)
        ' Integer division: a 48-pixel drag passes through 24 before reaching 48.
        mouse("MouseMove", x + dx \ 2, y + dy \ 2)
        mouse("MouseMove", x + dx, y + dy)
        mouse("MouseUp", x + dx, y + dy)
    End Sub

    Private Function place(ByVal item As DDSubComponent, ByVal left As Single, ByVal top As Single, ByVal width As Single, ByVal height As Single) As DDSubComponent
        ' Returns the item so calls can be nested around an add function.
        item.componentLocationAndSize(False) = New DDSubComponent.LocationAndSize(New exactPoint(left, top), New exactSize(width, height))
        Return item
    End Function

    ' Selects these in this order; with more than one, the last becomes the alignment reference.
    Private Sub selectOnly(ByVal ParamArray items() As DDComponent)
        ' Clears the earlier selection first, so only the listed items end up selected.
        canvas.unSelectAll()
        For Each i As DDComponent In items
            i.Selected = True
        Next
    End Sub

    ' The item on layer i, counted from the bottom from 1.
    Private Function layer(ByVal i As Integer) As DDSubComponent
        ' The element is cast from the untyped collection to reach its sub-component.
        Return CType(canvas.containedDDComponents(i), DDComponent).DdSubComponent1
    End Function

    Private Function layers() As String
        Return layersOf(canvas)
    End Function

    Private Shared Function layersOf(ByVal c As DDCanvas) As String
        Dim names As New List(Of String)
        For Each dd As DDComponent In c.containedDDComponents()
            ' Drops the first two characters of the type name, e.g. DDLine becomes Line. The
            ' result lists layers bottom to top and is empty when the canvas holds nothing.
            names.Add(dd.DdSubComponent1.GetType().Name.Substring(2))
        Next
        Return String.Join(" ", names)
    End Function

    <Fact>
    Public Sub EachItemKindIsAddedSelectedOnTheLabelAndComesBackFromTheSavedFile()
        ' GetTempFileName creates an empty file, and appending ".png" gives a new path. A real 20
        ' × 10 image is written there for the image item to link to.
        Dim png As String = IO.Path.GetTempFileName() & ".png"
        Using b As New Bitmap(20, 10)
            b.Save(png, Imaging.ImageFormat.Png)
        End Using
        Dim imageXml As New XmlDocument
        imageXml.LoadXml("<Image ImagePath=""" & png & """ Embedded=""False""><LinkedSubComponent ValueType=""0"" StandardValue=""" & png & """><SubComponent left=""7.086614"" top=""7.086614"" width=""15"" height=""7.5"" angle=""0"" anchor_h=""4"" anchor_v=""1"" /></LinkedSubComponent></Image>")
        ' Fifteen add functions, one for each name expected below, in the same order.
        Dim adds As New List(Of Func(Of DDSubComponent)) From {
            Function() canvas.addShape(), Function() canvas.addText(), Function() canvas.addLine(), Function() canvas.addLine(RotationAngles.angle_0),
            Function() canvas.addLine(RotationAngles.angle_90), Function() canvas.addShape(Nothing, DDShapes.Ellipse),
            Function() canvas.addImage(imageXml.DocumentElement), Function() canvas.addMICR(), Function() canvas.addBarcode_Linear(),
            Function() canvas.addBarcode_PDF417(), Function() canvas.addBarcode_QRCode(), Function() canvas.addBarcode_DataMatrix(),
            Function() canvas.addBarcode_Aztec(), Function() canvas.addBarcode_Maxicode(), Function() canvas.aDDBarCode_Databar()}
        For Each add As Func(Of DDSubComponent) In adds
            Dim item As DDSubComponent = add()
            Assert.NotNull(item)
            ' Each add leaves exactly one item selected: the new one.
            Assert.Equal(1, canvas.selectedDDComponents.Count)
            Assert.True(item.ParentDDComponent.Selected)
            ' InRange is inclusive, so the item's top-left corner must lie on the label.
            Assert.InRange(item.componentLeft, 0, canvas.componentWidth - 1)
            Assert.InRange(item.componentTop, 0, canvas.componentHeight - 1)
        Next
        ' Under Mono no item draws into the canvas picture; the text above the shape must still be
        ' brought up to date, which fits it to its value instead of its designer's 126-point box.
        Assert.InRange(layer(2).componentWidth, 1, 100)
        ' A non-default colour on the third layer, a line, which the saved and reopened Canvas XML
        ' must both carry.
        CType(layer(3), DDLine).lineColor = Color.Blue

        Dim file As String = IO.Path.GetTempFileName() & ".ida"
        ' saveToFile is not public and is reached through reflection with the target path.
        GetType(DesignSpace).GetMethod("saveToFile", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(design, {file})
        Dim reopened As New DesignSpace
        reopened.loadFromFile(file)

        ' bluePrint writes each design into a fresh Document element. Comparing the Canvas nodes
        ' checks that every saved attribute survives the file round trip.
        Dim saved As XmlNode = design.bluePrint(New XmlDocument().CreateElement("Document"), True, "")
        Dim again As XmlNode = reopened.bluePrint(New XmlDocument().CreateElement("Document"), True, "")
        Assert.Equal("Shape Text Line Line Line Shape Image Micr Barcode_Linear Barcode_PDF417 BarCode_QRCode Barcode_DataMatrix BarCode_Aztec Barcode_Maxicode BarCode_Databar", layers())
        Assert.Equal(layers(), layersOf(canvasOf(reopened)))
        Assert.Equal(saved.SelectSingleNode("Canvas").OuterXml, again.SelectSingleNode("Canvas").OuterXml)
    End Sub

    <Fact>
    Public Sub DraggingAnItemMovesItAndDraggingAHandleResizesIt()
        ' In canvas pixels at 96 dpi a point is 4/3 pixel. The shape spans x 80–200 px and y
        ' 40–100 px, so the press at 120, 60 falls inside it. The 48, 24 px drag is 36, 18 points:
        ' 60 + 36 = 96 and 30 + 18 = 48.
        Dim shape As DDSubComponent = place(canvas.addShape(), 60, 30, 90, 45)
        dragOnCanvas(120, 60, 48, 24)
        Assert.Equal(New exactPoint(96, 48).ToString, shape.componentLocation.ToString)

        Dim handle As DDComponent = shape.ParentDDComponent
        ' Pressing 3 pixels inside the bottom-right corner grabs the resize handle. A 24, 12 px
        ' drag is 18, 9 points: 90 + 18 = 108 and 45 + 9 = 54.
        dragOnCanvas(handle.Right - 3, handle.Bottom - 3, 24, 12)
        Assert.Equal(New exactSize(108, 54).ToString, shape.componentSize.ToString)

        Dim line As DDLine = canvas.addLine()
        Dim lineEnd As Control = line.ParentDDComponent.endPoint
        Dim width As Single = line.componentWidth
        ' The end handle follows the mouse: grabbed 4 pixels in, it ends 28 pixels (21 points) on.
        dragOnCanvas(lineEnd.Left + 4, lineEnd.Top + 4, 24, 0)
        ' Precision 0 compares the widths rounded to whole points.
        Assert.Equal(width + 21, line.componentWidth, 0)
    End Sub

    <Fact>
    Public Sub EachGridlinesToggleShowsTheStateItSetsOnScreen()
        ' The form must be on screen because the canvas is read back from screen pixels.
        Using window As New Form With {.StartPosition = FormStartPosition.Manual, .Location = Point.Empty, .Size = New Size(800, 600)}
            window.Controls.Add(design)
            window.Show()
            ' Pixels of the canvas's middle row on screen that are not the label's colour: grid
            ' lines and the frame outside the printable area.
            Dim marked = Function() As Integer
                             Application.DoEvents()
                             Using shown As New Bitmap(canvas.Width, canvas.Height), g As Graphics = Graphics.FromImage(shown)
                                 g.CopyFromScreen(canvas.PointToScreen(Point.Empty), Point.Empty, canvas.Size)
                                 ' Counts the pixels in the canvas's middle row whose colour
                                 ' differs from labelColor.
                                 Return Enumerable.Range(0, shown.Width).Count(Function(x) shown.GetPixel(x, shown.Height \ 2).ToArgb <> canvas.labelColor.ToArgb)
                             End Using
                         End Function
            canvas.showGridLines = False
            ' The baseline with grid lines off. Turning them off again below must return to
            ' exactly this count.
            Dim frameOnly As Integer = marked()
            canvas.showGridLines = True
            Assert.True(marked() > frameOnly)
            canvas.showGridLines = False
            Assert.Equal(frameOnly, marked())
        End Using
    End Sub

    <Fact>
    Public Sub RubberBandSelectsTheItemsItTouches()
        Dim a As DDSubComponent = place(canvas.addText(), 20, 20, 30, 15)
        Dim b As DDSubComponent = place(canvas.addShape(), 60, 30, 30, 15)
        Dim c As DDSubComponent = place(canvas.addShape(), 150, 150, 30, 15)
        ' Drags from 10, 10 to 110, 70 px, which is 7.5, 7.5 to 82.5, 52.5 points. a lies wholly
        ' inside. b (x 60–90, y 30–45) is partly inside, which is enough to select it. c at 150,
        ' 150 is outside.
        dragOnCanvas(10, 10, 100, 60)
        Assert.True(a.ParentDDComponent.Selected And b.ParentDDComponent.Selected)
        Assert.False(c.ParentDDComponent.Selected)
    End Sub

    <Fact>
    Public Sub EachAlignmentAndSpacingRulePlacesThreeItems()
        Dim a As DDSubComponent = place(canvas.addShape(), 20, 30, 40, 20)
        Dim b As DDSubComponent = place(canvas.addShape(), 100, 60, 30, 30)
        Dim c As DDSubComponent = place(canvas.addShape(), 60, 120, 50, 10)
        ' Label width and height, used for the expected positions when the label is the reference.
        Dim w As Single = canvas.componentWidth, h As Single = canvas.componentHeight
        ' Rule, then a's and b's place after it with c as the reference, then with the label.
        Dim cases(,) As Object = {
            {"alignVerticalLeftto", "60,30 60,60", "0,30 0,60"},
            {"alignHorizontalTopto", "20,120 100,120", "20,0 100,0"},
            {"alignVerticalMiddleto", "65,30 70,60", (w / 2 - 20) & ",30 " & (w / 2 - 15) & ",60"},
            {"alignHorizontalMiddleto", "20,115 100,110", "20," & (h / 2 - 10) & " 100," & (h / 2 - 15)},
            {"alignVerticalRightto", "70,30 80,60", (w - 40) & ",30 " & (w - 30) & ",60"},
            {"alignHorizontalBottomto", "20,110 100,100", "20," & (h - 20) & " 100," & (h - 30)},
            {"alignCenterto", "65,115 70,110", (w / 2 - 20) & "," & (h / 2 - 10) & " " & (w / 2 - 15) & "," & (h / 2 - 15)}}
        For i As Integer = 0 To cases.GetUpperBound(0)
            ' The reference is either c or the canvas's own component, which stands for the whole
            ' label.
            For Each reference As DDComponent In {c.ParentDDComponent, canvas.ParentDDComponent}
                place(a, 20, 30, 40, 20)
                place(b, 100, 60, 30, 30)
                selectOnly(a.ParentDDComponent, b.ParentDDComponent, reference)
                ' Keeps c out of the selection when the label is the reference, so only a and b
                ' are placed.
                If reference IsNot c.ParentDDComponent Then c.ParentDDComponent.Selected = False
                ' Calls the rule by its name, passing the primary selected component, which is the
                ' last one selected.
                CallByName(canvas, cases(i, 0), CallType.Method, canvas.getPrimarySelectedComponent())
                ' Column 1 holds the positions expected with c as the reference, column 2 those
                ' with the label.
                Assert.Equal(cases(i, If(reference Is c.ParentDDComponent, 1, 2)), a.componentLeft & "," & a.componentTop & " " & b.componentLeft & "," & b.componentTop)
            Next
        Next

        ' Spacing keeps the outer items and spreads the gaps evenly between them.
        place(a, 10, 10, 40, 20)
        place(b, 200, 150, 30, 30)
        place(c, 60, 40, 50, 10)
        selectOnly(a.ParentDDComponent, b.ParentDDComponent, c.ParentDDComponent)
        ' Horizontally a (10–50) and b (200–230) stay put: 220 span − 120 widths leaves two gaps
        ' of 50, so c's left is 50 + 50 = 100. Vertically a ends at 30 and b spans 150–180: 170
        ' span − 60 heights leaves two gaps of 55, so c's top is 30 + 55 = 85.
        canvas.spaceHorizontal()
        canvas.spaceVertical()
        Assert.Equal("100,85", c.componentLeft & "," & c.componentTop)
    End Sub

    <Fact>
    Public Sub LayerOrderFollowsFrontBackForwardAndBackward()
        Dim a As DDComponent = canvas.addText().ParentDDComponent
        Dim b As DDComponent = canvas.addShape().ParentDDComponent
        Dim c As DDComponent = canvas.addLine().ParentDDComponent
        selectOnly(a)
        ' Starting from Text Shape Line, bottom to top, the text moves to the top.
        canvas.bringSelectedToFront()
        Assert.Equal("Shape Line Text", layers())
        canvas.sendSelectedToBack()
        Assert.Equal("Text Shape Line", layers())
        ' Forward moves the selection up by one layer only, past the shape.
        canvas.bringSelectedForeward()
        Assert.Equal("Shape Text Line", layers())
        selectOnly(c)
        ' Backward moves the line down one layer, under the text.
        canvas.sendSelectedBackward()
        Assert.Equal("Shape Line Text", layers())
    End Sub

    <Fact>
    Public Sub UndoAndRedoTakeBackAndRepeatAddMoveAndDelete()
        place(canvas.addShape(), 60, 30, 90, 45)
        dragOnCanvas(120, 60, 48, 24)
        ' Undo restores the position from before the drag, and redo repeats the move.
        canvas.undo()
        Assert.Equal(New exactPoint(60, 30).ToString, layer(1).componentLocation.ToString)
        canvas.redo()
        Assert.Equal(New exactPoint(96, 48).ToString, layer(1).componentLocation.ToString)

        ' Deletes the shape, which is still selected after the add and drag.
        canvas.deleteSelected()
        Assert.Equal("", layers())
        canvas.undo()
        Assert.Equal("Shape", layers())
        canvas.redo()
        Assert.Equal("", layers())

        canvas.addText()
        ' Undoing an add removes the item.
        canvas.undo()
        Assert.Equal("", layers())
        canvas.redo()
        Assert.Equal("Text", layers())
    End Sub

    ' The shortcuts reach the host's handlers from the canvas, which has the focus; with Ctrl held
    ' Mono's KeyValue carries the Ctrl bit too.
    <Fact>
    Public Sub KeysOnTheCanvasUndoRedoAndNudge()
        canvas.addShape()
        ' The same reflection route as mouse, here for the protected key handlers.
        Dim key As Action(Of String, Keys) = Sub(what, k) GetType(Control).GetMethod("On" & what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(canvas, {New KeyEventArgs(k)})
        ' Ctrl+Z undoes the add, and Ctrl+Y below redoes it.
        key("KeyDown", Keys.Z Or Keys.Control)
        Assert.Equal("", layers())
        key("KeyDown", Keys.Y Or Keys.Control)
        Assert.Equal("Shape", layers())
        ' The shape is selected explicitly before the nudge.
        layer(1).ParentDDComponent.Selected = True
        Dim left As Single = layer(1).componentLeft
        ' The arrow key acts on key release, moving the selected item one point.
        key("KeyUp", Keys.Right)
        Assert.Equal(left + 1, layer(1).componentLeft)
    End Sub

    <Fact>
    Public Sub PasteAddsOffsetSelectedCopiesOfTheCopiedItems()
        Dim a As DDSubComponent = place(canvas.addText(), 20, 30, 40, 20)
        Dim b As DDSubComponent = place(canvas.addShape(), 100, 60, 30, 30)
        selectOnly(a.ParentDDComponent, b.ParentDDComponent)
        canvas.copy()
        ' Each paste adds copies 10 points further right and down than the last: +10 after the
        ' first paste and +20 after the second. Only the latest copies stay selected.
        canvas.paste()
        canvas.paste()
        Dim places As New List(Of String)
        For Each dd As DDComponent In canvas.containedDDComponents()
            places.Add(dd.DdSubComponent1.GetType().Name.Substring(2) & " " & dd.DdSubComponent1.componentLeft & "," & dd.DdSubComponent1.componentTop & " " & dd.Selected)
        Next
        Assert.Equal("Text 20,30 False|Shape 100,60 False|Text 30,40 False|Shape 110,70 False|Text 40,50 True|Shape 120,80 True", String.Join("|", places))
        ' Ending a suspension that has already ended, as paste's error path does, leaves updates on.
        canvas.SuspendBackgroundUpdates = False
        ' Setting the value when the suspension has already ended must leave it False.
        Assert.False(canvas.SuspendBackgroundUpdates)
    End Sub
End Class
