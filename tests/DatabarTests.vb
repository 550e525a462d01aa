Imports MidaDex.Windows.Forms.Databar_Barcode

Public Class DatabarTests

    ''' <summary>Element widths of a row, light first.</summary>
    Private Shared Function Widths(ByVal modules() As Boolean) As Integer()
        Dim w As New List(Of Integer)
        Dim run As Integer = 0
        For i As Integer = 0 To modules.Length - 1
            run += 1
            If i = modules.Length - 1 OrElse modules(i + 1) <> modules(i) Then
                w.Add(run)
                run = 0
            End If
        Next
        Return w.ToArray()
    End Function

    ' GTIN 0101234567890 (check digit 4): value 101234567890 = 22312 * 4537077 + 3305866.
    ' Omnidirectional: characters 22312 \ 1597 = 13 (outside, group 0: odd 1,2,7,2 / even 1,1,1,1),
    ' 1551 (inside, group 3), 3305866 \ 1597 = 2070 (outside, group 3) and 76 (inside, group 0);
    ' checksum 9 mod 79 becomes 10, finders 10 \ 9 = 1 and 10 mod 9 = 1 ({3,5,5,1,1}).
    <Fact>
    Public Sub OmnidirectionalGivesCheckDigitAndElementWidths()
        Dim s As DatabarSymbol = DatabarEncoder.Encode(Databar.Symbologies.DatabarOmnidirectional, "0101234567890")
        Assert.Equal("(01)01012345678904", s.TextWithAI)
        Assert.Equal(New Integer() {1, 1, 1, 1, 2, 1, 7, 1, 2, 1, 3, 5, 5, 1, 1, 1, 1, 1, 1, 1, 8, 1, 1,
                                    1, 1, 1, 4, 1, 2, 2, 3, 1, 1, 5, 5, 3, 1, 3, 4, 1, 1, 1, 4, 1, 1, 1}, Widths(s.Rows(0).Modules))
        Assert.Equal(96, s.Rows(0).Modules.Length)
        ' Stacked Omnidirectional: the same halves in two rows of 50 with three separator rows between.
        Dim stacked As DatabarSymbol = DatabarEncoder.Encode(Databar.Symbologies.DatabarStackedOmnidirectional, "(01)01012345678904")
        Assert.Equal(5, stacked.Rows.Count)
        Assert.Equal(s.Rows(0).Modules.Take(48), stacked.Rows(0).Modules.Take(48))
    End Sub

    ' Limited: 101234567890 = 50276 * 2013571 + 272294, characters in groups 0 and 1; the checksum
    ' (weights 3^n mod 89) is 0, which selects check character 0 (1111111111 3311).
    <Fact>
    Public Sub LimitedGivesElementWidthsAndCheckCharacter()
        Dim s As DatabarSymbol = DatabarEncoder.Encode(Databar.Symbologies.DatabarLimited, "01012345678904")
        Assert.Equal(New Integer() {1, 1, 1, 1, 4, 2, 3, 1, 1, 1, 1, 1, 1, 2, 6, 1,
                                    1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 3, 3, 1, 1,
                                    1, 2, 1, 1, 3, 3, 1, 1, 1, 3, 3, 1, 3, 2, 1, 1, 5}, Widths(s.Rows(0).Modules))
    End Sub

    <Fact>
    Public Sub GtinErrorsAreRejected()
        ' wrong check digit
        Assert.Throws(Of ArgumentException)(Function() DatabarEncoder.Encode(Databar.Symbologies.DatabarOmnidirectional, "01012345678905"))
        ' Limited takes indicator digits 0 and 1 only
        Assert.Throws(Of ArgumentException)(Function() DatabarEncoder.Encode(Databar.Symbologies.DatabarLimited, "2012345678903"))
    End Sub

    ''' <summary>Draws the control's picture and reads it back with ZXing's DataBar Expanded reader.</summary>
    <Theory>
    <InlineData(Databar.Symbologies.DatabarExpanded)>
    <InlineData(Databar.Symbologies.DatabarExpandedStacked)>
    Public Sub ExpandedEncodesAnAIString(ByVal symbology As Databar.Symbologies)
        Const data As String = "(01)98898765432106(3202)012345(15)991231(10)LOT-42/a"
        Using bc As New Databar()
            bc.SymbologyID = symbology
            bc.ExpandedStackedSegments = 4
            bc.DataBarSuggestedHeight = True
            bc.ShowText = False
            bc.ResolutionCustomDPI = 300
            bc.Resolution = Databar.Resolutions.Custom
            bc.DataToEncode = data
            Dim reader As New ZXing.BarcodeReader()
            reader.Options.PossibleFormats = New List(Of ZXing.BarcodeFormat) From {ZXing.BarcodeFormat.RSS_EXPANDED}
            reader.Options.TryHarder = True
            Dim result As ZXing.Result = reader.Decode(CType(bc.Picture, Bitmap))
            Assert.NotNull(result)
            Assert.Equal(data, result.Text)
        End Using
    End Sub

End Class
