''' <summary>
''' Checks that RulerConverter turns points into inch, centimetre and display units and back, in
''' single and double precision, and gives the centimetre unit's name.
''' </summary>
Public Class UnitsTests
    <Fact>
    Public Sub PointsAndUnitsConvertBothWays()
        Assert.Equal(2.0F, RulerConverter.PointsToUnits(144, supportedUnits.inch), 4)
        Assert.Equal(150.0F, RulerConverter.PointsToUnits(144, supportedUnits.display), 3)
        Assert.Equal(28.346457F, RulerConverter.UnitsToPoints(1, supportedUnits.cm), 4)
        ' 144 points are 2 inches at 72 per inch, which is 5.08 cm at 2.54 cm per inch.
        Assert.Equal(5.08, RulerConverter.PointsToUnitsDbl(144, supportedUnits.cm), 4)
        Assert.Equal(144.0, RulerConverter.UnitsToPointsDbl(150, supportedUnits.display), 6)
        Assert.Equal("cm", RulerConverter.UnitsName(supportedUnits.cm))
    End Sub
End Class
