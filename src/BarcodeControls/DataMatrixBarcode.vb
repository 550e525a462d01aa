Imports MidaDex.Windows.Forms.BarcodeDrawing

Namespace Windows.Forms.DataMatrixBarcode

    ''' <summary>
    ''' Each value times 90 is the angle in degrees kept in mRotationDegrees, so
    ''' Two_Hundred_Seventy_Degrees (3) is stored as 270.
    ''' </summary>
    Public Enum RotationAngles
        Zero_Degrees = 0
        Ninety_Degrees = 1
        One_Hundred_Eighty_Degrees = 2
        Two_Hundred_Seventy_Degrees = 3
    End Enum

    ''' <summary>
    ''' The Resolution property stores these as plain numbers in mResolution and casts them back
    ''' when read, so each member's number and the stored value go together.
    ''' </summary>
    Public Enum Resolutions
        Screen = 0
        Printer = 1
        Custom = 2
    End Enum

    ''' <summary>ECC200 encodation the data starts in (the numbers are ZXing's Encodation values).</summary>
    Public Enum EncodingModes
        ''' <summary>
        ''' LayoutSymbol hands CInt of the chosen value to ZXing's DefaultEncodation unchanged, so
        ''' renumbering a member changes the encodation ZXing starts in.
        ''' </summary>
        ASCII = 0
        C40 = 1
        Text = 2
        X12 = 3
        EDIFACT = 4
        Base256 = 5
    End Enum

    ''' <summary>
    ''' Smallest symbol size to use (rows x columns); a larger one of the same shape is taken when
    ''' the data does not fit. Auto takes the smallest square.
    ''' </summary>
    Public Enum PreferredFormats
        ''' <summary>
        ''' Auto sets only FORCE_SQUARE and no MinSize, so ZXing picks whatever square holds the
        ''' data.
        ''' </summary>
        Auto = 0
        ''' <summary>
        ''' LayoutSymbol reads the size out of each member's name, so every name other than Auto has
        ''' to stay "Square" or "Rectangle" followed by rows, "x", columns.
        ''' </summary>
        Square10x10 = 1
        Square12x12 = 2
        Square14x14 = 3
        Square16x16 = 4
        Square18x18 = 5
        Square20x20 = 6
        Square22x22 = 7
        Square24x24 = 8
        Square26x26 = 9
        Square32x32 = 10
        Square36x36 = 11
        Square40x40 = 12
        Square44x44 = 13
        Square48x48 = 14
        Square52x52 = 15
        Square64x64 = 16
        Square72x72 = 17
        Square80x80 = 18
        Square88x88 = 19
        Square96x96 = 20
        Square104x104 = 21
        Square120x120 = 22
        Square132x132 = 23
        Square144x144 = 24
        Rectangle8x18 = 25
        Rectangle8x32 = 26
        Rectangle12x26 = 27
        Rectangle12x36 = 28
        Rectangle16x36 = 29
        Rectangle16x48 = 30
    End Enum

    ''' <summary>Data Matrix (ECC200) symbol control; ZXing gives the module grid, the base class draws it.</summary>
    Public Class DataMatrixBarcode
        Inherits BarcodeControlBase

        Private mEncodingMode As EncodingModes = EncodingModes.ASCII
        Private mPreferredFormat As PreferredFormats = PreferredFormats.Auto

        Public Property RotationAngle() As RotationAngles
            Get
                ' Integer division turns the stored degrees back into the enum: 180 \ 90 = 2,
                ' One_Hundred_Eighty_Degrees.
                Return CType(mRotationDegrees \ 90, RotationAngles)
            End Get
            Set(ByVal value As RotationAngles)
                mRotationDegrees = CInt(value) * 90
                ' Every setter in this class stores its value and then calls SymbolChanged.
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

        Public Property PreferredFormat() As PreferredFormats
            Get
                Return mPreferredFormat
            End Get
            Set(ByVal value As PreferredFormats)
                mPreferredFormat = value
                SymbolChanged()
            End Set
        End Property

        Protected Overrides Function LayoutSymbol(ByVal dpi As Single) As SymbolLayout
            Dim gs1 As Boolean
            ' gs1 starts False and is passed to Data2D; whatever it holds after that call becomes
            ' GS1Format.
            Dim data As String = Data2D(gs1)
            Dim options As New ZXing.Datamatrix.DatamatrixEncodingOptions()
            options.GS1Format = gs1
            options.DefaultEncodation = CInt(mEncodingMode)
            If mPreferredFormat = PreferredFormats.Auto Then
                options.SymbolShape = ZXing.Datamatrix.Encoder.SymbolShapeHint.FORCE_SQUARE
            Else
                ' The name holds the size, rows x columns: "Rectangle12x26" is 12 rows of 26 modules.
                Dim name As String = mPreferredFormat.ToString()
                ' Square names skip 6 letters and Rectangle names 9: "Rectangle12x26" leaves
                ' "12x26", which splits into {"12", "26"}, so sizes(0) is the rows and sizes(1)
                ' the columns.
                Dim sizes() As String = name.Substring(If(name.StartsWith("Square"), 6, 9)).Split("x"c)
                options.SymbolShape = If(name.StartsWith("Square"), ZXing.Datamatrix.Encoder.SymbolShapeHint.FORCE_SQUARE, ZXing.Datamatrix.Encoder.SymbolShapeHint.FORCE_RECTANGLE)
                ' ZXing's Dimension takes width then height, hence columns first: Rectangle12x26
                ' becomes Dimension(26, 12).
                options.MinSize = New ZXing.Dimension(CInt(sizes(1)), CInt(sizes(0)))
            End If
            ' The base class's MatrixLayout turns the grid that ZXing builds from data and options
            ' into the layout at the given dpi.
            Return MatrixLayout(ZXing.BarcodeFormat.DATA_MATRIX, options, data, dpi)
        End Function

    End Class

End Namespace
