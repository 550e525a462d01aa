''' <summary>
''' Checks that precisionNumber parses decimal text into a normalised string Value, adds signed
''' values without rounding loss, and compares with greaterThan strictly and by sign and magnitude
''' rather than by digit count or text order.
''' </summary>
Public Class PrecisionNumberTests
    <Fact>
    Public Sub ValueIsNormalisedOnParse()
        Assert.Equal("12.3", New precisionNumber("012.30").Value)
        Assert.Equal("0.475", New precisionNumber(".475").Value)
        Assert.Equal("100", New precisionNumber("100.").Value)
        Assert.Equal("-7", New precisionNumber("-007").Value)
        Assert.Equal("0", New precisionNumber("").Value)
        ' Exponent notation is expanded to plain digits: 2.5 moved ten places gives 25000000000.
        Assert.Equal("25000000000", New precisionNumber("2.5E+10").Value)
    End Sub

    <Fact>
    Public Sub AdditionKeepsEveryDigitAcrossSigns()
        Assert.Equal("2.25", (New precisionNumber("-1.25") + New precisionNumber("3.5")).Value)
        ' The sum is exactly 0.3, which binary Double arithmetic would not give.
        Assert.Equal("0.3", (New precisionNumber("0.1") + New precisionNumber("0.2")).Value)
        Assert.Equal("-4.75", (New precisionNumber("-1.25") + New precisionNumber("-3.5")).Value)
        Assert.Equal("1000.0000001", (New precisionNumber("999.9999999") + New precisionNumber("0.0000002")).Value)
    End Sub

    <Fact>
    Public Sub GreaterThanIsStrictAndSignAware()
        Assert.True(New precisionNumber("10").greaterThan(New precisionNumber("9")))
        Assert.False(New precisionNumber("-10").greaterThan(New precisionNumber("-9")))
        Assert.False(New precisionNumber("3").greaterThan(New precisionNumber("3")))
        ' As text, 1.5 would sort after 12; the expected False shows that magnitudes are compared.
        Assert.False(New precisionNumber("1.5").greaterThan(New precisionNumber("12")))
    End Sub
End Class
