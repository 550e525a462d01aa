Imports MidaDex.Windows.Forms.BarcodeDrawing

Namespace Windows.Forms.AztecBarcode

    ''' <summary>
    ''' Each value times 90 gives the degrees kept in mRotationDegrees, so
    ''' Two_Hundred_Seventy_Degrees (3) is stored as 270.
    ''' </summary>
    Public Enum RotationAngles
        Zero_Degrees = 0
        Ninety_Degrees = 1
        One_Hundred_Eighty_Degrees = 2
        Two_Hundred_Seventy_Degrees = 3
    End Enum

    ''' <summary>
    ''' Stored as an integer in mResolution; the base class reads 2 as ResolutionCustomDPI, 1 as the
    ''' chosen printer's resolution and anything else as the screen's.
    ''' </summary>
    Public Enum Resolutions
        Screen = 0
        Printer = 1
        Custom = 2
    End Enum

    ''' <summary>Aztec symbol control; ZXing gives the module grid, the base class draws it.</summary>
    Public Class AztecBarcode
        Inherits BarcodeControlBase

        ''' <summary>
        ''' Passed to ZXing as ErrorCorrection only when above zero; zero or a negative value leaves
        ''' ZXing's own default.
        ''' </summary>
        Private mErrorCorrectionLevel As Integer = 23
        Private mNumberOfSymbols As Integer = 1
        Private mMessageAppend As String = ""
        Private mReaderInitialization As Boolean

        Public Property RotationAngle() As RotationAngles
            Get
                ' Integer division turns the stored degrees back into the enum, so 180 \ 90 = 2
                ' gives One_Hundred_Eighty_Degrees.
                Return CType(mRotationDegrees \ 90, RotationAngles)
            End Get
            Set(ByVal value As RotationAngles)
                mRotationDegrees = CInt(value) * 90
                ' Every setter calls SymbolChanged, which drops the cached layout, bitmap and
                ' metafile so that the next use rebuilds them with the new value.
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

        ''' <summary>Minimum share of the symbol given to error correction, in percent (0 leaves ZXing's default).</summary>
        Public Property ErrorCorrectionLevel() As Integer
            Get
                Return mErrorCorrectionLevel
            End Get
            Set(ByVal value As Integer)
                mErrorCorrectionLevel = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Symbols in a structured-append set; only 1 can be made.</summary>
        Public Property NumberOfSymbols() As Integer
            Get
                Return mNumberOfSymbols
            End Get
            Set(ByVal value As Integer)
                mNumberOfSymbols = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Message ID of a structured-append set.</summary>
        Public Property MessageAppend() As String
            Get
                Return mMessageAppend
            End Get
            Set(ByVal value As String)
                mMessageAppend = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Reader initialisation symbol; cannot be made.</summary>
        Public Property readerInitialization() As Boolean
            Get
                Return mReaderInitialization
            End Get
            Set(ByVal value As Boolean)
                mReaderInitialization = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>
        ''' Called by the base GetLayout. A throw here leaves the control blank in OnPaint but
        ''' reaches callers of Picture and PaintOnGraphics.
        ''' </summary>
        Protected Overrides Function LayoutSymbol(ByVal dpi As Single) As SymbolLayout
            ' ZXing's Aztec encoder has no structured append and no reader initialisation.
            If mNumberOfSymbols > 1 Then Throw New NotSupportedException("Aztec structured append (more than one symbol) is not supported.")
            If mReaderInitialization Then Throw New NotSupportedException("Aztec reader initialisation symbols are not supported.")
            Dim gs1 As Boolean
            ' Data2D expands the tilde escapes, and a leading FNC1 sets gs1 and is removed from
            ' the data.
            Dim data As String = Data2D(gs1)
            Dim options As New ZXing.Aztec.AztecEncodingOptions()
            options.GS1Format = gs1
            If mErrorCorrectionLevel > 0 Then options.ErrorCorrection = mErrorCorrectionLevel
            ' A character above 255 cannot be sent in ZXing's default single-byte set. For
            ' example, U+20AC switches the encoding to UTF-8, while U+00E9 does not.
            If data.Any(Function(c) AscW(c) > 255) Then options.CharacterSet = "UTF-8"
            ' Each module becomes a ModulePixels-square block.
            Return MatrixLayout(ZXing.BarcodeFormat.AZTEC, options, data, dpi)
        End Function

    End Class

End Namespace
