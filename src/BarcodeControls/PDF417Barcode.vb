Imports MidaDex.Windows.Forms.BarcodeDrawing

Namespace Windows.Forms.PDF417Barcode

    ''' <summary>
    ''' Each value counts quarter turns, and RotationAngle multiplies it by 90 to get degrees, so
    ''' Two_Hundred_Seventy_Degrees (3) is stored as 270.
    ''' </summary>
    Public Enum RotationAngles
        Zero_Degrees = 0
        Ninety_Degrees = 1
        One_Hundred_Eighty_Degrees = 2
        Two_Hundred_Seventy_Degrees = 3
    End Enum

    ''' <summary>
    ''' Resolution casts this enum to and from the base class's integer field, so these numbers are
    ''' the values actually stored there.
    ''' </summary>
    Public Enum Resolutions
        Screen = 0
        Printer = 1
        Custom = 2
    End Enum

    ''' <summary>PDF417 compaction mode (Numeric takes digits only).</summary>
    Public Enum PDF417Modes
        ''' <summary>
        ''' LayoutSymbol maps these to ZXing's BYTE, TEXT and NUMERIC compaction, and any value
        ''' outside the three also falls back to BYTE.
        ''' </summary>
        Binary = 0
        Text = 1
        Numeric = 2
    End Enum

    ''' <summary>PDF417 symbol control; ZXing gives the module grid, the base class draws it.</summary>
    Public Class PDF417Barcode
        Inherits BarcodeControlBase

        ''' <summary>
        ''' The defaults are byte compaction, encoder-chosen columns and rows (0), error correction
        ''' level 2, a full-size symbol and rows three modules high.
        ''' </summary>
        Private mPDFMode As PDF417Modes = PDF417Modes.Binary
        Private mPDFColumns As Integer
        Private mPDFRows As Integer
        Private mPDFErrorCorrectionLevel As Integer = 2
        Private mTruncated As Boolean
        Private mXtoYRatio As Double = 3

        ''' <summary>
        ''' Sets base-class margins of 0.2 cm and a module width (X dimension) of 0.03 cm.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            LeftMarginCM = 0.2!
            TopMarginCM = 0.2!
            XDimensionCM = 0.03!
        End Sub

        Public Property RotationAngle() As RotationAngles
            Get
                ' Integer division turns the stored degrees back into quarter turns, so 180 reads
                ' as 2.
                Return CType(mRotationDegrees \ 90, RotationAngles)
            End Get
            Set(ByVal value As RotationAngles)
                ' Like every setter here, this stores the value first and then calls
                ' SymbolChanged.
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

        Public Property PDFMode() As PDF417Modes
            Get
                Return mPDFMode
            End Get
            Set(ByVal value As PDF417Modes)
                mPDFMode = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Data columns, 1 to 30, or 0 to let the encoder choose.</summary>
        Public Property PDFColumns() As Integer
            Get
                Return mPDFColumns
            End Get
            Set(ByVal value As Integer)
                ' This setter does no range check; any positive value pins both the minimum and
                ' the maximum column count in LayoutSymbol, so 5 gives Dimensions(5, 5, 3, 90).
                mPDFColumns = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Rows, 3 to 90, or 0 to let the encoder choose.</summary>
        Public Property PDFRows() As Integer
            Get
                Return mPDFRows
            End Get
            Set(ByVal value As Integer)
                ' A positive value pins the row count the same way: 10 gives rows 10 to 10 with
                ' columns left free from 1 to 30.
                mPDFRows = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Error correction level 0 to 8.</summary>
        Public Property PDFErrorCorrectionLevel() As Integer
            Get
                Return mPDFErrorCorrectionLevel
            End Get
            Set(ByVal value As Integer)
                ' The value is stored as given and LayoutSymbol clamps it, so 12 is encoded as
                ' level 8 and -1 as level 0.
                mPDFErrorCorrectionLevel = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Truncated (compact) PDF417: the right row indicator and stop pattern shrink to one bar.</summary>
        Public Property Truncated() As Boolean
            Get
                Return mTruncated
            End Get
            Set(ByVal value As Boolean)
                ' LayoutSymbol passes this to ZXing's Compact option.
                mTruncated = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Row height as a multiple of the X dimension.</summary>
        Public Property XtoYRatio() As Double
            Get
                Return mXtoYRatio
            End Get
            Set(ByVal value As Double)
                ' LayoutSymbol hands this to MatrixLayout as the last argument; ZXing's own aspect
                ' ratio stays fixed at A1.
                mXtoYRatio = value
                SymbolChanged()
            End Set
        End Property

        Protected Overrides Function LayoutSymbol(ByVal dpi As Single) As SymbolLayout
            Dim gs1 As Boolean
            ' Data2D returns the text and sets gs1 by reference, and that flag then switches on
            ' ZXing's GS1 format.
            Dim data As String = Data2D(gs1)
            Dim options As New ZXing.PDF417.PDF417EncodingOptions()
            options.GS1Format = gs1
            ' Rows come out one module high; they are stretched to XtoYRatio when drawn.
            options.AspectRatio = ZXing.PDF417.Internal.PDF417AspectRatio.A1
            options.Compact = mTruncated
            Select Case mPDFMode
                Case PDF417Modes.Text : options.Compaction = ZXing.PDF417.Internal.Compaction.TEXT
                Case PDF417Modes.Numeric : options.Compaction = ZXing.PDF417.Internal.Compaction.NUMERIC
                Case Else : options.Compaction = ZXing.PDF417.Internal.Compaction.BYTE
            End Select
            ' Clamps to 0-8 before casting to ZXing's level enum, so the cast always gets a
            ' defined level.
            options.ErrorCorrection = CType(Math.Max(0, Math.Min(8, mPDFErrorCorrectionLevel)), ZXing.PDF417.Internal.PDF417ErrorCorrectionLevel)
            Dim minCols As Integer = 1, maxCols As Integer = 30, minRows As Integer = 3, maxRows As Integer = 90
            ' In a single-line If, both statements after the colon run only when the condition
            ' holds, so a fixed count sets both bounds together.
            If mPDFColumns > 0 Then minCols = mPDFColumns : maxCols = mPDFColumns
            If mPDFRows > 0 Then minRows = mPDFRows : maxRows = mPDFRows
            options.Dimensions = New ZXing.PDF417.Internal.Dimensions(minCols, maxCols, minRows, maxRows)
            ' A character above U+00FF does not fit one Latin-1 byte, so UTF-8 is requested;
            ' otherwise ZXing's default character set applies.
            If data.Any(Function(c) AscW(c) > 255) Then options.CharacterSet = "UTF-8"
            ' Passes the row-height ratio so that rows one module high are stretched when drawn.
            Return MatrixLayout(ZXing.BarcodeFormat.PDF_417, options, data, dpi, mXtoYRatio)
        End Function

    End Class

End Namespace
