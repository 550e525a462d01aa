Public Class DesignSpaceRoundTripTests
    Private added As New List(Of DDSubComponent)

    <Fact>
    Public Sub LabelSavedAndLoadedBackGivesTheSameXml()
        Dim original As New DesignSpace
        Dim canvas As DDCanvas = canvasOf(original)
        ' Items are taken from the canvas's own event, as an add may report a drawing fault after
        ' the item is in place.
        AddHandler canvas.NewComponentAdded, AddressOf itemAdded
        canvas.addText()
        canvas.addLine(RotationAngles.angle_90)
        canvas.addShape(Nothing, DDShapes.Ellipse)
        canvas.addBarcode_Linear()
        CType(added(0), DDText).Value(1) = "Round trip"
        added(0).componentLocation(False) = New exactPoint(20, 30)
        CType(added(1), DDLine).lineColor = Color.Red
        added(2).componentLocationAndSize(False) = New DDSubComponent.LocationAndSize(New exactPoint(50, 60), New exactSize(40, 25))
        CType(added(3), DDBarcode_Linear).Value(1) = "12345"
        Dim saved As System.Xml.XmlNode = original.bluePrint(New System.Xml.XmlDocument().CreateElement("Document"), True, "")

        Dim reloaded As New DesignSpace
        reloaded.bluePrint = saved
        Dim savedAgain As System.Xml.XmlNode = reloaded.bluePrint(New System.Xml.XmlDocument().CreateElement("Document"), True, "")

        Assert.Equal(4, saved.SelectNodes("Canvas/Text|Canvas/Line|Canvas/Shape[@ShapeType='1']|Canvas/Barcode").Count)
        Assert.Equal(saved.OuterXml, savedAgain.OuterXml)
    End Sub

    Private Sub itemAdded(ByRef c As DDSubComponent)
        added.Add(c)
    End Sub

    ' The canvas is reached through the host component that DesignSpace puts among its controls.
    Private Shared Function canvasOf(ByVal d As DesignSpace) As DDCanvas
        For Each c As Control In d.Controls
            If TypeOf c Is DDComponent Then Return CType(c, DDComponent).getCanvas()
        Next
        Return Nothing
    End Function
End Class
