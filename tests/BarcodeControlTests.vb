Imports MidaDex.Windows.Forms
Imports MidaDex.Windows.Forms.LinearBarCode
Imports ZXing

Public Class BarcodeControlTests

    ''' <summary>
    ''' Returns Nothing when no symbol of the one allowed format is found, so callers either assert
    ''' NotNull first or let a failed read surface at .Text. Passed options replace the reader's
    ''' defaults before PossibleFormats and TryHarder are set, so those two settings are written
    ''' into the caller's object as well.
    ''' </summary>
    Private Shared Function Read(ByVal picture As Image, ByVal format As BarcodeFormat, Optional ByVal options As Common.DecodingOptions = Nothing) As Result
        Dim reader As New BarcodeReader()
        If options IsNot Nothing Then reader.Options = options
        reader.Options.PossibleFormats = New List(Of BarcodeFormat) From {format}
        reader.Options.TryHarder = True
        ' The cast requires each control's Picture to be a Bitmap; any other Image type fails here
        ' with InvalidCastException.
        Return reader.Decode(CType(picture, Bitmap))
    End Function

    ''' <summary>
    ''' Fixing the resolution at 300 dpi makes picture sizes and the centimetre-to-pixel arithmetic
    ''' in the Postnet test predictable. Each caller owns the returned control and disposes it.
    ''' </summary>
    Private Shared Function NewLinear(ByVal symbology As Symbologies, ByVal data As String) As Barcode
        Dim b As New Barcode()
        b.Resolution = Resolutions.Custom
        b.ResolutionCustomDPI = 300
        b.SymbologyID = symbology
        b.DataToEncode = data
        Return b
    End Function

    ' Check characters are the control's own: Code 39 mod 43 (the reader checks it), MSI mod 10
    ' (80523 + 4), Interleaved 2 of 5 mod 10 (12345 + 7), the EAN-13 and UPC-E check digits
    ' (UPC-E 0 123456 stands for UPC-A 01234500006 + 5). GS1-128 drops the brackets round the AIs.
    <Theory>
    <InlineData(Symbologies.Code39, "CODE-39 TEST", BarcodeFormat.CODE_39, "CODE-39 TEST")>
    <InlineData(Symbologies.Code39FullASCII, "Mixed case!", BarcodeFormat.CODE_39, "Mixed case!")>
    <InlineData(Symbologies.Code128, "Label 128", BarcodeFormat.CODE_128, "Label 128")>
    <InlineData(Symbologies.Ean13, "590123412345", BarcodeFormat.EAN_13, "5901234123457")>
    <InlineData(Symbologies.UPCe, "123456", BarcodeFormat.UPC_E, "01234565")>
    <InlineData(Symbologies.Interleaved2of5, "12345", BarcodeFormat.ITF, "123457")>
    <InlineData(Symbologies.Codabar, "40156", BarcodeFormat.CODABAR, "40156")>
    <InlineData(Symbologies.MSI, "80523", BarcodeFormat.MSI, "805234")>
    <InlineData(Symbologies.GS1_128, "(01)12345678901231", BarcodeFormat.CODE_128, "0112345678901231")>
    Public Sub LinearSymbolsReadBack(ByVal symbology As Symbologies, ByVal data As String, ByVal format As BarcodeFormat, ByVal expected As String)
        Using b As Barcode = NewLinear(symbology, data)
            ' One option set serves every row; readers of other formats ignore these flags. With
            ' AssumeCode39CheckDigit the reader checks and drops the mod 43 character, which is
            ' why expected Code 39 text lacks it. Extended mode turns Full ASCII pairs back into
            ' "Mixed case!".
            Dim options As New Common.DecodingOptions With {.AssumeCode39CheckDigit = True, .UseCode39ExtendedMode = True, .AssumeMSICheckDigit = True}
            Dim result As Result = Read(b.Picture, format, options)
            ' Asserted before reading .Text so that a failed decode is reported as such and not as
            ' a NullReferenceException.
            Assert.NotNull(result)
            Assert.Equal(expected, result.Text)
        End Using
    End Sub

    ''' <summary>
    ''' NewLinear must accept every bad value without throwing, because the array is built before
    ''' the loop. Each error is expected only when Picture is built.
    ''' </summary>
    <Fact>
    Public Sub LinearRejectsDataItCannotEncode()
        ' A wrong EAN-13 check digit, lower case in plain Code 39, letters in Interleaved 2 of 5.
        For Each wrong As Barcode In {NewLinear(Symbologies.Ean13, "5901234123458"), NewLinear(Symbologies.Code39, "abc"), NewLinear(Symbologies.Interleaved2of5, "12A4")}
            ' Disposes each control once its check is done, including when the assertion fails.
            Using wrong
                Assert.ThrowsAny(Of Exception)(Function() wrong.Picture)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub Code128ForcedSetAndTildeFnc1()
        ' ~1 opens a GS1-128 symbol (FNC1 first); forcing set C keeps the digits in pairs.
        Using b As Barcode = NewLinear(Symbologies.Code128, "~10112345678901231")
            ' With ApplyTilde off, "~1" would be encoded as two literal characters and not as
            ' FNC1.
            b.ApplyTilde = True
            b.Code128Set = Code128CharacterSets.SetC
            ' AssumeGS1 makes the reader report an FNC1-first symbol with the "]C1" symbology
            ' prefix seen in the expected text.
            Dim result As Result = Read(b.Picture, BarcodeFormat.CODE_128, New Common.DecodingOptions With {.AssumeGS1 = True})
            Assert.Equal("]C10112345678901231", result.Text)
            ' Picture is read again after Code128Set changes, which shows the picture is rebuilt
            ' from the current properties. Set B takes one symbol character per digit where set C
            ' packs two, so the same 16 digits draw wider.
            Dim widthSetC As Integer = b.Picture.Width
            b.Code128Set = Code128CharacterSets.SetB
            Assert.True(b.Picture.Width > widthSetC)
        End Using
    End Sub

    <Fact>
    Public Sub EanAddOnIsDrawnAndReads()
        ' Twelve digits plus a five-digit add-on. The control supplies the check digit 4, giving
        ' 9780201379624. The add-on is reported separately in the result metadata, not in Text.
        Using b As Barcode = NewLinear(Symbologies.Ean13, "978020137962" & "52495")
            Dim result As Result = Read(b.Picture, BarcodeFormat.EAN_13, New Common.DecodingOptions With {.AllowedEANExtensions = {5}})
            Assert.Equal("9780201379624", result.Text)
            Assert.Equal("52495", result.ResultMetadata(ResultMetadataType.UPC_EAN_EXTENSION))
        End Using
    End Sub

    <Fact>
    Public Sub PostnetBarsCarryDigitsAndCheckDigit()
        ' 12345: digit sum 15, check digit 5. Tall bars are 1s, frame bars included.
        Using b As Barcode = NewLinear(Symbologies.Postnet, "12345")
            ' Leaves only bars in the picture, so the two scanned rows cross nothing else.
            b.ShowText = False
            Dim pic As Bitmap = CType(b.Picture, Bitmap)
            ' Converts centimetres to pixels at 300 dpi: 0.2 cm is CInt(23.62) = 24 px, so lowRow
            ' is 27 px above the bottom edge. The 0.25 cm step is CInt(29.53) = 30 px higher.
            ' Every bar crosses lowRow, and only tall bars reach highRow.
            Dim lowRow As Integer = pic.Height - 1 - CInt(0.2 / 2.54 * 300) - 2
            Dim highRow As Integer = lowRow - CInt(0.25 / 2.54 * 300)
            Dim bits As New System.Text.StringBuilder()
            ' Starts at 1 because each step compares a pixel with the one to its left.
            For x As Integer = 1 To pic.Width - 1
                ' A dark pixel after a light one marks the left edge of a bar. Red below 128
                ' counts as dark. Each bar adds one bit: 1 if it also reaches highRow.
                If pic.GetPixel(x, lowRow).R < 128 And pic.GetPixel(x - 1, lowRow).R >= 128 Then bits.Append(If(pic.GetPixel(x, highRow).R < 128, "1", "0"))
            Next
            ' Six five-bit groups for 1, 2, 3, 4, 5 and the check digit 5, each with exactly two
            ' 1s, between the two frame bits.
            Assert.Equal("1" & "00011" & "00101" & "00110" & "01001" & "01010" & "01010" & "1", bits.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub RotationTurnsPictureAndPaintOnGraphicsDraws()
        Using b As Barcode = NewLinear(Symbologies.Code128, "TURN 90")
            Dim flat As Size = b.Picture.Size
            b.RotationAngle = LinearBarCode.RotationAngles.Ninety_Degrees
            ' A 90-degree rotation must swap the picture's width and height exactly.
            Assert.Equal(New Size(flat.Height, flat.Width), b.Picture.Size)
            ' Rotates a copy so the control's own picture stays turned. Rotate270 undoes the
            ' 90-degree turn before decoding.
            Dim upright As Bitmap = CType(b.Picture.Clone(), Bitmap)
            upright.RotateFlip(RotateFlipType.Rotate270FlipNone)
            Assert.Equal("TURN 90", Read(upright, BarcodeFormat.CODE_128).Text)

            ' The printing path: drawn at an offset on a Graphics in pixels.
            Using page As New Bitmap(flat.Height + 50, flat.Width + 80)
                page.SetResolution(300, 300)
                Using g As Graphics = Graphics.FromImage(page)
                    g.Clear(Color.White)
                    ' PaintOnGraphics offsets are then read as pixels. This matches the 300-dpi
                    ' page and the control's 300-dpi picture.
                    g.PageUnit = GraphicsUnit.Pixel
                    b.PaintOnGraphics(g, 30, 40)
                End Using
                ' Turns the page upright like the picture above, so the reader sees horizontal
                ' bars.
                page.RotateFlip(RotateFlipType.Rotate270FlipNone)
                Assert.Equal("TURN 90", Read(page, BarcodeFormat.CODE_128).Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TwoDimensionalSymbolsReadBack()
        ' Each 2-D control is given non-default options, so the test shows that those options
        ' still produce a readable symbol.
        Dim qr As New QRCodeBarcode.QRCodeBarcode With {.Resolution = QRCodeBarcode.Resolutions.Custom, .ErrorCorrection = QRCodeBarcode.ErrorCorrectionLevels.H, .Version = 5}
        Dim pdf As New PDF417Barcode.PDF417Barcode With {.Resolution = PDF417Barcode.Resolutions.Custom, .PDFColumns = 4, .Truncated = True, .PDFMode = PDF417Barcode.PDF417Modes.Text}
        Dim dm As New DataMatrixBarcode.DataMatrixBarcode With {.Resolution = DataMatrixBarcode.Resolutions.Custom, .EncodingMode = DataMatrixBarcode.EncodingModes.Base256, .PreferredFormat = DataMatrixBarcode.PreferredFormats.Square32x32}
        Dim aztec As New AztecBarcode.AztecBarcode With {.Resolution = AztecBarcode.Resolutions.Custom, .ErrorCorrectionLevel = 50}
        Dim cases As New List(Of Tuple(Of BarcodeDrawing.BarcodeControlBase, BarcodeFormat)) From {
            Tuple.Create(Of BarcodeDrawing.BarcodeControlBase, BarcodeFormat)(qr, BarcodeFormat.QR_CODE),
            Tuple.Create(Of BarcodeDrawing.BarcodeControlBase, BarcodeFormat)(pdf, BarcodeFormat.PDF_417),
            Tuple.Create(Of BarcodeDrawing.BarcodeControlBase, BarcodeFormat)(dm, BarcodeFormat.DATA_MATRIX),
            Tuple.Create(Of BarcodeDrawing.BarcodeControlBase, BarcodeFormat)(aztec, BarcodeFormat.AZTEC)}
        For Each c In cases
            ' Using disposes each control after its case, whether or not the assertions pass.
            Using control As BarcodeDrawing.BarcodeControlBase = c.Item1
                control.ResolutionCustomDPI = 300
                ' 0.05 cm at 300 dpi is 5.9 pixels per module. The 0.3 cm margins give each symbol
                ' a quiet zone of about 35 pixels.
                control.XDimensionCM = 0.05
                control.LeftMarginCM = 0.3
                control.TopMarginCM = 0.3
                control.DataToEncode = "MidaDex 2-D sample 0123456789"
                Dim result As Result = Read(control.Picture, c.Item2)
                ' The message names the format whose read failed.
                Assert.True(result IsNot Nothing, c.Item2.ToString())
                Assert.Equal("MidaDex 2-D sample 0123456789", result.Text)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub TwoDimensionalOptionsAndRejections()
        ' 6 pixels a module at 300 dpi (0.05 cm), margins 0: Data Matrix 32 x 32, QR version 5 (37).
        Using dm As New DataMatrixBarcode.DataMatrixBarcode With {.Resolution = DataMatrixBarcode.Resolutions.Custom, .ResolutionCustomDPI = 300, .XDimensionCM = 0.05, .LeftMarginCM = 0, .TopMarginCM = 0, .PreferredFormat = DataMatrixBarcode.PreferredFormats.Square32x32, .DataToEncode = "A"}
            ' With zero margins the width is modules times pixels: 32 × 6 = 192.
            Assert.Equal(32 * 6, dm.Picture.Width)
            dm.LeftMarginCM = 0.2
            dm.TopMarginCM = 0.2
            dm.RotationAngle = DataMatrixBarcode.RotationAngles.One_Hundred_Eighty_Degrees
            ' The 180-degree picture is copied and turned back before reading. The margins set
            ' just before give the reader a quiet zone.
            Dim turned As Bitmap = CType(dm.Picture.Clone(), Bitmap)
            turned.RotateFlip(RotateFlipType.Rotate180FlipNone)
            Assert.Equal("A", Read(turned, BarcodeFormat.DATA_MATRIX).Text)
        End Using
        Using qr As New QRCodeBarcode.QRCodeBarcode With {.Resolution = QRCodeBarcode.Resolutions.Custom, .ResolutionCustomDPI = 300, .XDimensionCM = 0.05, .LeftMarginCM = 0, .TopMarginCM = 0, .Version = 5, .DataToEncode = "A"}
            ' Version 5 has 37 modules a side: 37 × 6 = 222 pixels.
            Assert.Equal(37 * 6, qr.Picture.Width)
            qr.EncodingMode = QRCodeBarcode.EncodingModes.Numeric
            ' "A" cannot be encoded in numeric mode. The failure is expected when the EMF is
            ' built.
            Assert.ThrowsAny(Of Exception)(Function() qr.IndependentEMF)
        End Using
        Using aztec As New AztecBarcode.AztecBarcode With {.DataToEncode = "A", .NumberOfSymbols = 2}
            ' Throws demands exactly NotSupportedException, not a subclass.
            Assert.Throws(Of NotSupportedException)(Function() aztec.Picture)
        End Using
    End Sub

    ''' <summary>
    ''' Searches nested controls too. It fails with IndexOutOfRangeException when no control has the
    ''' name, and with InvalidCastException when the control is of another type.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal page As Form, ByVal name As String) As T
        Return CType(page.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub PropertyPagesShowAndApplySettingsInLabelUnits()
        Using b As Barcode = NewLinear(Symbologies.Code128, "1"), page As New LinearBarCode.PropertyPage.frmBarcodeProperties(b)
            ' Set after the page is built, so the values shown come from
            ' ReInitializePropertyPageValues. Shown in inches, 0.0254 cm reads as 0.01.
            b.XDimensionCM = 0.0254
            page.ReInitializePropertyPageValues(MidaDex.supportedUnits.inch)
            Assert.Equal(0.01D, Find(Of NumericUpDown)(page, "nudXDimension").Value)
            Assert.Equal("Code128", Find(Of ComboBox)(page, "cmbSymbology").SelectedItem)
            ' Entered in inches: 0.5 × 2.54 = 1.27 cm, checked below.
            Find(Of NumericUpDown)(page, "nudBarHeight").Value = 0.5D
            Find(Of ComboBox)(page, "cmbSymbology").SelectedItem = "Ean8"
            Find(Of Button)(page, "butBarColor").BackColor = Color.Navy
            ' Each apply call copies one group of page fields onto the control. Only the called
            ' groups reach it.
            page.apply_SizeProperites()
            page.apply_EncodingProperites()
            page.apply_TextProperites()
            page.apply_ColorProperites()
            Assert.Equal(1.27F, b.BarHeightCM, 3)
            ' The X dimension was not edited, so it must come back unchanged after the inch round
            ' trip.
            Assert.Equal(0.0254F, b.XDimensionCM, 4)
            Assert.Equal(Symbologies.Ean8, b.SymbologyID)
            ' ARGB values are compared because Color equality also compares whether a colour is
            ' named.
            Assert.Equal(Color.Navy.ToArgb(), b.ForeColor.ToArgb())
        End Using
        Using dm As New DataMatrixBarcode.DataMatrixBarcode(), page As New DataMatrixBarcode.PropertyPage.frmBarcodeProperties(dm)
            page.ReInitializePropertyPageValues(MidaDex.supportedUnits.cm)
            Find(Of ComboBox)(page, "cmbPreferredFormat").SelectedItem = "Rectangle16x48"
            Find(Of TextBox)(page, "txtCaptionBelow").Text = "below"
            ' Index 2 is the third entry, which must apply as StringAlignment.Far.
            Find(Of ComboBox)(page, "cmbCaptionBottomAlignment").SelectedIndex = 2
            page.apply_SizeProperites()
            page.apply_ColorProperites()
            page.apply_DM_Properties()
            Assert.Equal(DataMatrixBarcode.PreferredFormats.Rectangle16x48, dm.PreferredFormat)
            Assert.Equal("below", dm.CaptionBelow)
            Assert.Equal(StringAlignment.Far, dm.CaptionBottomAlignment)
        End Using
    End Sub

End Class
