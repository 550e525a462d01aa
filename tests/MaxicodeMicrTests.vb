Imports MidaDex.Windows.Forms.Maxicode
Imports MidaDex.Windows.Forms.MICRControl

Public Class MaxicodeMicrTests
    ' Mode 2, postal code 152382802 (9 digits), country 840, service class 001, message "AbC".
    ' The 60 primary bits, codeword 1 lowest: mode 2 (0010), the postal code 1001000101010010110101010010
    ' (30 bits), length 9 (001001), country 1101001000, service 0000000001, six bits a codeword:
    ' 100010=34, 010100=20, 101101=45, 010100=20, 010001=17, 010010=18, 000010=2, 010010=18,
    ' 000111=7, 000000=0. Message in set A: A=1, shift B=59, b=2, C=3, then PAD=33.
    <Fact>
    Public Sub Mode2CodewordsAndErrorCorrection()
        Dim cw As Integer() = MaxicodeSymbol.Encode(2, "152382802", "840", "001", "AbC", 1, 1)
        Assert.Equal(144, cw.Length)
        Assert.Equal(New Integer() {34, 20, 45, 20, 17, 18, 2, 18, 7, 0}, cw.Take(10).ToArray())
        ' Remainder of the data times x^10 over (x-2)(x-4)...(x-2^10) in GF(64), x^6+x+1.
        Assert.Equal(New Integer() {61, 53, 12, 1, 38, 55, 55, 6, 31, 40}, cw.Skip(10).Take(10).ToArray())
        Assert.Equal(New Integer() {1, 59, 2, 3, 33, 33}, cw.Skip(20).Take(6).ToArray())
        ' Secondary error correction, interleaved: even block 8, 59, ...; odd block 42, 22, ...
        Assert.Equal(New Integer() {8, 42, 59, 22}, cw.Skip(104).Take(4).ToArray())
        ' A mode 2 postal code must be digits; a 10th digit does not fit either.
        Assert.Throws(Of ArgumentException)(Function() MaxicodeSymbol.Encode(2, "B1050", "056", "001", "", 1, 1))
        Assert.Throws(Of ArgumentException)(Function() MaxicodeSymbol.Encode(2, "1234567890", "840", "001", "", 1, 1))
    End Sub

    <Fact>
    Public Sub SymbolIs33RowsOf30AndReadsBack()
        Dim grid As Boolean(,) = MaxicodeSymbol.Grid(MaxicodeSymbol.Encode(2, "152382802", "840", "001", "AbC", 1, 1))
        Assert.Equal(33, grid.GetLength(0))
        Assert.Equal(30, grid.GetLength(1))
        Using m As New Maxicode()
            m.EncodingMode = EncodingModes.Mode2
            m.ZipCode = "152382802"
            m.CountryCode = "840"
            m.ServiceClass = "001"
            m.DataToEncode = "Ab~d029C"
            m.ResolutionCustomDPI = 300
            m.Resolution = Resolutions.Custom
            Dim reader As New ZXing.BarcodeReader()
            reader.Options.PureBarcode = True
            reader.Options.PossibleFormats = New List(Of ZXing.BarcodeFormat) From {ZXing.BarcodeFormat.MAXICODE}
            Dim result As ZXing.Result = reader.Decode(CType(m.Picture, Bitmap))
            Assert.NotNull(result)
            Assert.Equal("152382802" & ChrW(29) & "840" & ChrW(29) & "001" & ChrW(29) & "Ab" & ChrW(29) & "C", result.Text)
            ' A character outside Latin-1 cannot be encoded, so the picture is refused.
            m.DataToEncode = "€"
            Assert.Throws(Of ArgumentException)(Function() m.Picture)
        End Using
    End Sub

    <Fact>
    Public Sub MicrCharactersHaveTheirGridWidths()
        ' Width of each character in 0.013-inch grid squares; at 480 dpi a square is 6.24 pixels.
        Dim widths As New Dictionary(Of String, Integer) From {
            {"0", 6}, {"1", 5}, {"2", 6}, {"3", 6}, {"4", 7}, {"5", 6}, {"6", 6}, {"7", 6}, {"8", 6}, {"9", 6},
            {ChrW(&H2446), 7}, {ChrW(&H2447), 7}, {ChrW(&H2448), 8}, {ChrW(&H2449), 7}}
        Dim micr As New MICRControl()
        For Each kv In widths
            micr.DataToEncode = kv.Key
            Dim bmp As Bitmap = micr.MICRImage
            Assert.Equal(56, bmp.Width)   ' the 0.116-inch cell
            Assert.Equal(57, bmp.Height)  ' 0.117 inch
            Dim inked As Integer() = Enumerable.Range(0, bmp.Width).Where(Function(x) Enumerable.Range(0, bmp.Height).Any(Function(y) bmp.GetPixel(x, y).A > 0)).ToArray()
            Assert.InRange(inked.Last() - inked.First() + 1, kv.Value * 6.24 - 1, kv.Value * 6.24 + 1)
            Assert.Equal(55, inked.Last())  ' set against the right edge of the cell
        Next
        ' Letters other than the symbol letters A-D have no E-13B shape.
        micr.DataToEncode = "12X4"
        Assert.Throws(Of ArgumentException)(Function() micr.MICRImage)
    End Sub
End Class
