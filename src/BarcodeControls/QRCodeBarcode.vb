Imports MidaDex.Windows.Forms.BarcodeDrawing

Namespace Windows.Forms.QRCodeBarcode

    ''' <summary>
    ''' Each value counts quarter turns, and RotationAngle multiplies it by 90 to get degrees, so
    ''' Ninety_Degrees (1) is stored as 90.
    ''' </summary>
    Public Enum RotationAngles
        Zero_Degrees = 0
        Ninety_Degrees = 1
        One_Hundred_Eighty_Degrees = 2
        Two_Hundred_Seventy_Degrees = 3
    End Enum

    ''' <summary>
    ''' Resolution casts this enum to and from the base class's integer field, so these numbers are
    ''' the values stored there.
    ''' </summary>
    Public Enum Resolutions
        Screen = 0
        Printer = 1
        Custom = 2
    End Enum

    ''' <summary>
    ''' The character mode the data must fit. ZXing picks the QR modes itself, so a mode here is
    ''' a check on the data; Kanji encodes in Shift_JIS.
    ''' </summary>
    Public Enum EncodingModes
        ''' <summary>
        ''' Byte and Kanji only choose a character set, while Alphanumeric and Numeric only check
        ''' the data; Byte is bracketed because it is a Visual Basic keyword.
        ''' </summary>
        [Byte] = 0
        Alphanumeric = 1
        Numeric = 2
        Kanji = 3
    End Enum

    Public Enum ErrorCorrectionLevels
        ''' <summary>
        ''' LayoutSymbol maps each level one to one onto ZXing's levels, and any other value becomes
        ''' M.
        ''' </summary>
        L = 0
        M = 1
        Q = 2
        H = 3
    End Enum

    ''' <summary>QR Code symbol control; ZXing gives the module grid, the base class draws it.</summary>
    Public Class QRCodeBarcode
        Inherits BarcodeControlBase

        ''' <summary>
        ''' The defaults are byte mode, level M and version 0, which leaves the version to ZXing.
        ''' </summary>
        Private mEncodingMode As EncodingModes = EncodingModes.Byte
        Private mErrorCorrection As ErrorCorrectionLevels = ErrorCorrectionLevels.M
        Private mVersion As Integer

        Public Property RotationAngle() As RotationAngles
            Get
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

        Public Property EncodingMode() As EncodingModes
            Get
                Return mEncodingMode
            End Get
            Set(ByVal value As EncodingModes)
                mEncodingMode = value
                SymbolChanged()
            End Set
        End Property

        Public Property ErrorCorrection() As ErrorCorrectionLevels
            Get
                Return mErrorCorrection
            End Get
            Set(ByVal value As ErrorCorrectionLevels)
                mErrorCorrection = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Symbol version 1 to 40, or 0 for the smallest that holds the data.</summary>
        Public Property Version() As Integer
            Get
                Return mVersion
            End Get
            Set(ByVal value As Integer)
                ' This setter does no range check; LayoutSymbol sets QrVersion only for a positive
                ' value.
                mVersion = value
                SymbolChanged()
            End Set
        End Property

        Protected Overrides Function LayoutSymbol(ByVal dpi As Single) As SymbolLayout
            Dim gs1 As Boolean
            ' Data2D returns the text and sets gs1 by reference, and that flag turns on ZXing's
            ' GS1 format.
            Dim data As String = Data2D(gs1)
            Dim options As New ZXing.QrCode.QrCodeEncodingOptions()
            options.GS1Format = gs1
            Select Case mErrorCorrection
                Case ErrorCorrectionLevels.L : options.ErrorCorrection = ZXing.QrCode.Internal.ErrorCorrectionLevel.L
                Case ErrorCorrectionLevels.Q : options.ErrorCorrection = ZXing.QrCode.Internal.ErrorCorrectionLevel.Q
                Case ErrorCorrectionLevels.H : options.ErrorCorrection = ZXing.QrCode.Internal.ErrorCorrectionLevel.H
                Case Else : options.ErrorCorrection = ZXing.QrCode.Internal.ErrorCorrectionLevel.M
            End Select
            If mVersion > 0 Then options.QrVersion = mVersion
            Select Case mEncodingMode
                Case EncodingModes.Numeric
                    ' All returns True on an empty sequence, so empty data passes this check and
                    ' the one below.
                    If Not data.All(AddressOf Char.IsDigit) Then Throw New ArgumentException("QR Code numeric mode takes digits only.")
                Case EncodingModes.Alphanumeric
                    ' Each character must be one of the 45 listed ones, so lowercase letters fail:
                    ' "ab" throws while "AB" passes.
                    If Not data.All(Function(c) "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ $%*+-./:".IndexOf(c) >= 0) Then Throw New ArgumentException("QR Code alphanumeric mode takes 0-9, A-Z, space and $%*+-./: only.")
                Case EncodingModes.Kanji
                    ' Shift_JIS is requested whatever the data holds; this mode does no content
                    ' check.
                    options.CharacterSet = "Shift_JIS"
                Case Else
                    ' A character above U+00FF does not fit one Latin-1 byte, so UTF-8 is
                    ' requested.
                    If data.Any(Function(c) AscW(c) > 255) Then options.CharacterSet = "UTF-8"
            End Select
            ' Unlike PDF417, no row-height ratio is passed here.
            Return MatrixLayout(ZXing.BarcodeFormat.QR_CODE, options, data, dpi)
        End Function

    End Class

End Namespace
