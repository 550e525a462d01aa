Option Strict On

Imports MidaDex.Windows.Forms.BarcodeDrawing

Namespace Windows.Forms.Databar_Barcode

    ''' <summary>
    ''' GS1 DataBar control: the seven DataBar symbologies (own encoders, DatabarEncoder) and Code 128
    ''' (from ZXing), with the human-readable text. A composite component is not encoded; see
    ''' DatabarComposite.vb.
    ''' </summary>
    Public Class Databar
        Inherits BarcodeControlBase

        Public Enum RotationAngles
            Zero_Degrees = 0
            Ninety_Degrees = 1
            One_Hundred_Eighty_Degrees = 2
            Two_Hundred_Seventy_Degrees = 3
        End Enum

        Public Enum Resolutions
            Screen = 0
            Printer = 1
            Custom = 2
        End Enum

        ''' <summary>
        ''' For every set but Auto, LayoutSymbol passes the last letter of the name to ZXing as the
        ''' forced code set: "SetC" gives "C".
        ''' </summary>
        Public Enum Code128CharacterSets
            Auto = 0
            SetA = 1
            SetB = 2
            SetC = 3
        End Enum

        Public Enum HRTextPositions
            Bottom = 0
            Top = 1
        End Enum

        ''' <summary>Saved as numbers, so the values must not change.</summary>
        Public Enum Symbologies
            ''' <summary>
            ''' Code128 is encoded by ZXing in LayoutSymbol; every other member goes to
            ''' DatabarEncoder.Encode.
            ''' </summary>
            Code128 = 0
            DatabarOmnidirectional = 1
            DatabarTruncated = 2
            DatabarStacked = 3
            DatabarStackedOmnidirectional = 4
            DatabarLimited = 5
            DatabarExpanded = 6
            DatabarExpandedStacked = 7
        End Enum

        Private mSymbologyID As Symbologies = Symbologies.DatabarOmnidirectional
        Private mCompositeData As String = ""
        Private mIsComposite As Boolean
        ''' <summary>
        ''' This is handed to DatabarEncoder.Encode, which uses it for Expanded Stacked only and
        ''' halves it into pairs per row: 4 gives 2 pairs.
        ''' </summary>
        Private mExpandedStackedSegments As Integer = 4
        Private mDataBarSuggestedHeight As Boolean
        Private mIncludeAIinHRText As Boolean = True
        Private mCode128Set As Code128CharacterSets = Code128CharacterSets.Auto
        Private mBarHeightCM As Single = 1.0!
        Private mShowText As Boolean = True
        Private mShowTextLocation As HRTextPositions = HRTextPositions.Bottom
        Private mTextFontColor As Color = Color.Black
        Private mTextMarginCM As Single = 0.1!
        Private mCharacterGrouping As Integer

        ' Composite component settings, kept for the file only (see DatabarComposite.vb).
        Public Property PDFMode As MicroPDF417.MicroPDF417_CompactionModes = MicroPDF417.MicroPDF417_CompactionModes.Text
        Public Property PDFErrorCorrectionLevel As PDF417.ErrorCorrectionLevels = PDF417.ErrorCorrectionLevels.Zero
        Public Property PDFColumns As Integer
        Public Property PDFRows As Integer
        Public Property TruncatePDF417 As Boolean
        Public Property XtoYRatio As Integer = 2
        Public Property IncludeLinkageFlaginHRText As Boolean
        ' Settings of the EAN/UPC hosts of a composite, kept for the file only.
        Public Property UPCESystem As String = "0"
        Public Property SuppSeparationCM As Single = 0.5!

        ''' <summary>
        ''' A new control starts with 0.2 cm margins and a 0.03 cm X dimension, set on the base
        ''' class properties once the base constructor has run.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            LeftMarginCM = 0.2!
            TopMarginCM = 0.2!
            XDimensionCM = 0.03!
        End Sub

#Region " Properties "

        Public Property RotationAngle() As RotationAngles
            Get
                ' Integer division turns degrees back into the enum: 90 \ 90 = 1, Ninety_Degrees.
                ' The setter multiplies back by 90.
                Return CType(mRotationDegrees \ 90, RotationAngles)
            End Get
            Set(ByVal value As RotationAngles)
                mRotationDegrees = CInt(value) * 90
                SymbolChanged()
            End Set
        End Property

        Public Property Resolution() As Resolutions
            Get
                Return CType(mResolution, Resolutions)
            End Get
            Set(ByVal value As Resolutions)
                mResolution = CInt(value)
                SymbolChanged()
            End Set
        End Property

        Public Property SymbologyID() As Symbologies
            Get
                Return mSymbologyID
            End Get
            Set(ByVal value As Symbologies)
                mSymbologyID = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>The data of the 2-D composite component; not encoded, only shown as missing.</summary>
        Public Property CompositeData() As String
            Get
                Return mCompositeData
            End Get
            Set(ByVal value As String)
                mCompositeData = value
                SymbolChanged()
            End Set
        End Property

        Public Property IsComposite() As Boolean
            Get
                Return mIsComposite
            End Get
            Set(ByVal value As Boolean)
                mIsComposite = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Segments (symbol characters) per row of DataBar Expanded Stacked, an even number from 2 to 20.</summary>
        Public Property ExpandedStackedSegments() As Integer
            Get
                Return mExpandedStackedSegments
            End Get
            Set(ByVal value As Integer)
                mExpandedStackedSegments = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>True: each row takes the height the standard gives it (in X dimensions); False: the bars are BarHeightCM high.</summary>
        Public Property DataBarSuggestedHeight() As Boolean
            Get
                Return mDataBarSuggestedHeight
            End Get
            Set(ByVal value As Boolean)
                mDataBarSuggestedHeight = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Shows the application identifiers, in brackets, in the human-readable text.</summary>
        Public Property IncludeAIinHRText() As Boolean
            Get
                Return mIncludeAIinHRText
            End Get
            Set(ByVal value As Boolean)
                mIncludeAIinHRText = value
                SymbolChanged()
            End Set
        End Property

        Public Property Code128Set() As Code128CharacterSets
            Get
                Return mCode128Set
            End Get
            Set(ByVal value As Code128CharacterSets)
                mCode128Set = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Height of the bars, in cm, shared by the rows of a stacked symbol in their standard proportions.</summary>
        Public Property BarHeightCM() As Single
            Get
                Return mBarHeightCM
            End Get
            Set(ByVal value As Single)
                mBarHeightCM = value
                SymbolChanged()
            End Set
        End Property

        Public Property ShowText() As Boolean
            Get
                Return mShowText
            End Get
            Set(ByVal value As Boolean)
                mShowText = value
                SymbolChanged()
            End Set
        End Property

        Public Property ShowTextLocation() As HRTextPositions
            Get
                Return mShowTextLocation
            End Get
            Set(ByVal value As HRTextPositions)
                mShowTextLocation = value
                SymbolChanged()
            End Set
        End Property

        Public Property TextFontColor() As Color
            Get
                Return mTextFontColor
            End Get
            Set(ByVal value As Color)
                mTextFontColor = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Gap between the bars and the human-readable text, in cm.</summary>
        Public Property TextMarginCM() As Single
            Get
                Return mTextMarginCM
            End Get
            Set(ByVal value As Single)
                mTextMarginCM = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Puts a space in the human-readable text after every so many characters (0: none).</summary>
        Public Property CharacterGrouping() As Integer
            Get
                Return mCharacterGrouping
            End Get
            Set(ByVal value As Integer)
                mCharacterGrouping = value
                SymbolChanged()
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Builds the whole picture in pixels at dpi. Rows of modules, each with its own pixel
        ''' height, are stacked with the text lines from top to bottom into a SymbolLayout whose
        ''' size is what they take up.
        ''' </summary>
        Protected Overrides Function LayoutSymbol(ByVal dpi As Single) As SymbolLayout
            ' m is the width in pixels of one module, used for bar widths and for heights given in
            ' X dimensions.
            Dim m As Integer = ModulePixels(dpi)
            ' rows and heights run in step, one entry per row of modules from top to bottom.
            Dim rows As New List(Of Boolean())
            Dim heights As New List(Of Integer)
            Dim text As String
            If mSymbologyID = Symbologies.Code128 Then
                Dim hints As New Dictionary(Of ZXing.EncodeHintType, Object)
                ' A missing DataToEncode counts as an empty string; the tilde-expanded content is
                ' both encoded and shown.
                Dim content As String = TildeExpanded(If(DataToEncode, ""), True)
                ' "SetA".Substring(3) is "A". With Auto no hint is set, and ZXing picks the code
                ' sets itself.
                If mCode128Set <> Code128CharacterSets.Auto Then hints(ZXing.EncodeHintType.FORCE_CODE_SET) = mCode128Set.ToString().Substring(3)
                rows.Add(New ZXing.OneD.Code128Writer().encode(content, hints))
                ' Code 128 has one row of BarHeightCM, at least one pixel high however small the
                ' height or dpi.
                heights.Add(Math.Max(1, CmToPixels(mBarHeightCM, dpi)))
                ' Characters &HF1 to &HF4 are left out of the human-readable text but stay in the
                ' encoded content.
                text = New String(content.Where(Function(c) AscW(c) < &HF1 Or AscW(c) > &HF4).ToArray())
            Else
                ' Bad data makes the encoder throw an ArgumentException, e.g. a wrong GTIN check
                ' digit or too much data for Expanded.
                Dim symbol As DatabarSymbol = DatabarEncoder.Encode(mSymbologyID, TildeExpanded(If(DataToEncode, ""), False), mExpandedStackedSegments)
                ' Without the suggested heights, the rows of bars share BarHeightCM in their standard proportions.
                Dim barsX As Single = symbol.Rows.Where(Function(r) Not r.IsSeparator).Sum(Function(r) r.HeightX)
                For Each r As DatabarRow In symbol.Rows
                    rows.Add(r.Modules)
                    ' Separator rows always keep their standard height of HeightX modules, and
                    ' with the suggested heights so do the rows of bars: Omnidirectional's 33 X
                    ' becomes 33 * m pixels.
                    If mDataBarSuggestedHeight Or r.IsSeparator Then
                        heights.Add(CInt(r.HeightX) * m)
                    Else
                        ' Otherwise each row of bars gets its share of BarHeightCM. With 1 cm and
                        ' barsX 12, Stacked's top row is 5/12 cm and its bottom row 7/12 cm, each
                        ' at least one pixel.
                        heights.Add(Math.Max(1, CmToPixels(mBarHeightCM * r.HeightX / barsX, dpi)))
                    End If
                Next
                ' The encoder supplies both texts; this property only picks one of them.
                text = If(mIncludeAIinHRText, symbol.TextWithAI, symbol.TextWithoutAI)
            End If
            ' Grouping puts a space before every index that is a multiple of the group size:
            ' "0123456789" with 4 gives "0123 4567 89".
            If mCharacterGrouping > 0 Then
                Dim grouped As New System.Text.StringBuilder()
                For i As Integer = 0 To text.Length - 1
                    If i > 0 And i Mod mCharacterGrouping = 0 Then grouped.Append(" "c)
                    grouped.Append(text(i))
                Next
                text = grouped.ToString()
            End If

            Dim lay As New SymbolLayout()
            Dim hrFont As Font = PixelFont(Me.Font, dpi)
            ' One line of text is as high as a measured "0", and every text line, the notice
            ' included, shares this height.
            Dim textHeight As Integer = CInt(Math.Ceiling(MeasureText("0", hrFont).Height))
            Dim textGap As Integer = CmToPixels(mTextMarginCM, dpi)
            ' The bars span the longest row times m pixels.
            Dim barsWidth As Integer = rows.Max(Function(r) r.Length) * m
            Dim width As Integer = barsWidth
            ' Text is shown only when ShowText is on and some text is left to show.
            Dim showText As Boolean = mShowText And text <> ""
            ' The width is the largest of the bars, the measured text and the notice.
            If showText Then width = Math.Max(width, CInt(Math.Ceiling(MeasureText(text, hrFont).Width)))
            ' With IsComposite the notice is never empty, even with no composite data, so it
            ' always takes the first line.
            Dim notice As String = If(mIsComposite, CompositeNotice(mCompositeData), "")
            If notice <> "" Then width = Math.Max(width, CInt(Math.Ceiling(MeasureText(notice, hrFont).Width)))
            ' barsLeft centres the bars across the width: bars of 96 px under text of 120 px start
            ' at (120 - 96) \ 2 = 12 px.
            Dim barsLeft As Integer = (width - barsWidth) \ 2

            ' y runs down the layout: notice, text above, rows of bars, text below. Its final
            ' value is the layout height.
            Dim y As Integer = 0
            If notice <> "" Then
                ' Each text gets its own clone of hrFont because hrFont itself is disposed before
                ' the layout is returned.
                lay.Texts.Add(New LayoutText With {.Text = notice, .Font = CType(hrFont.Clone(), Font), .Color = mTextFontColor, .Bounds = New RectangleF(0, y, width, textHeight)})
                ' A line above the bars is followed by TextMarginCM of gap; the bottom text has
                ' its gap before it instead.
                y += textHeight + textGap
            End If
            If showText And mShowTextLocation = HRTextPositions.Top Then
                lay.Texts.Add(New LayoutText With {.Text = text, .Font = CType(hrFont.Clone(), Font), .Color = mTextFontColor, .Bounds = New RectangleF(0, y, width, textHeight)})
                y += textHeight + textGap
            End If
            For r As Integer = 0 To rows.Count - 1
                Dim x As Integer = 0
                ' Each run of dark modules is merged into one rectangle. With m = 2, modules
                ' light, dark, dark, light, dark give bars starting 2 and 8 px past barsLeft, 4
                ' and 2 px wide.
                While x < rows(r).Length
                    If rows(r)(x) Then
                        Dim start As Integer = x
                        While x < rows(r).Length AndAlso rows(r)(x)
                            x += 1
                        End While
                        lay.Bars.Add(New Rectangle(barsLeft + start * m, y, (x - start) * m, heights(r)))
                    Else
                        x += 1
                    End If
                End While
                ' Each row moves y down by its own height, even when all its modules are light, so
                ' separator rows keep their place.
                y += heights(r)
            Next
            If showText And mShowTextLocation = HRTextPositions.Bottom Then
                y += textGap
                lay.Texts.Add(New LayoutText With {.Text = text, .Font = CType(hrFont.Clone(), Font), .Color = mTextFontColor, .Bounds = New RectangleF(0, y, width, textHeight)})
                y += textHeight
            End If
            ' The clones held by the texts stay usable after this; only the font measured here is
            ' released.
            hrFont.Dispose()
            lay.Width = width
            lay.Height = y
            Return lay
        End Function

    End Class

End Namespace
