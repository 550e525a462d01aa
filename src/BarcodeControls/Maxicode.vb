Imports System.Drawing.Imaging

Namespace Windows.Forms.Maxicode

    ''' <summary>The MaxiCode modes; each value is the mode number the symbol carries.</summary>
    Public Enum EncodingModes
        ''' <summary>Structured carrier message, numeric postal code.</summary>
        Mode2 = 2
        ''' <summary>Structured carrier message, alphanumeric postal code.</summary>
        Mode3 = 3
        ''' <summary>Standard symbol, standard error correction.</summary>
        Mode4 = 4
        ''' <summary>Full enhanced error correction.</summary>
        Mode5 = 5
        ''' <summary>Reader programming.</summary>
        Mode6 = 6
    End Enum

    Public Enum Resolutions
        ''' <summary>96 pixels per inch.</summary>
        Screen = 0
        ''' <summary>The resolution of ResolutionPrinterToUse.</summary>
        Printer = 1
        ''' <summary>ResolutionCustomDPI.</summary>
        Custom = 2
    End Enum

    Public Enum RotationAngles
        Zero_Degrees = 0
        Ninety_Degrees = 1
        One_Hundred_Eighty_Degrees = 2
        Two_Hundred_Seventy_Degrees = 3
    End Enum

    ''' <summary>
    ''' A MaxiCode symbol: the hexagon modules, the bull's-eye finder, a quiet zone of one module
    ''' and the captions above and below, drawn at the chosen resolution and turned by RotationAngle.
    ''' The captions, resolution, rotation and pictures are BarcodeControlBase's; this lays out and
    ''' draws the symbol. Settings that cannot be encoded make Picture, IndependentEMF and PaintOnGraphics throw.
    ''' </summary>
    Public Class Maxicode
        Inherits BarcodeDrawing.BarcodeControlBase

        ''' <summary>Nominal module width (flat side to flat side), 0.88 mm, in inches.</summary>
        Private Const ModuleInches As Single = 0.88F / 25.4F

        Private mMode As EncodingModes = EncodingModes.Mode2
        Private mCountryCode As String = "", mZipCode As String = "", mServiceClass As String = ""
        Private mNumberOfCodes As Integer = 1, mPositionOfCode As Integer = 1

        ' The dark modules, from the last layout.
        Private mDark As Boolean(,)

        Public Sub New()
            MyBase.New()
            ApplyTilde = True
            ResolutionCustomDPI = 203.0F
            ResolutionPrinterToUse = ""
            ' The quiet zone is part of the symbol.
            LeftMarginCM = 0
            TopMarginCM = 0
        End Sub

#Region "Properties"
        Public Property EncodingMode() As EncodingModes
            Get
                Return mMode
            End Get
            Set(ByVal value As EncodingModes)
                mMode = value
                SymbolChanged()
            End Set
        End Property
        ''' <summary>Modes 2 and 3: the 3-digit country code (ISO 3166 numeric).</summary>
        Public Property CountryCode() As String
            Get
                Return mCountryCode
            End Get
            Set(ByVal value As String)
                mCountryCode = If(value, "")
                SymbolChanged()
            End Set
        End Property
        ''' <summary>Modes 2 and 3: the postal code (mode 2 up to 9 digits, mode 3 up to 6 characters).</summary>
        Public Property ZipCode() As String
            Get
                Return mZipCode
            End Get
            Set(ByVal value As String)
                mZipCode = If(value, "")
                SymbolChanged()
            End Set
        End Property
        ''' <summary>Modes 2 and 3: the 3-digit class of service.</summary>
        Public Property ServiceClass() As String
            Get
                Return mServiceClass
            End Get
            Set(ByVal value As String)
                mServiceClass = If(value, "")
                SymbolChanged()
            End Set
        End Property
        ''' <summary>Structured append: how many symbols carry the message (1 to 8).</summary>
        Public Property NumberOfCodes() As Integer
            Get
                Return mNumberOfCodes
            End Get
            Set(ByVal value As Integer)
                mNumberOfCodes = value
                SymbolChanged()
            End Set
        End Property
        ''' <summary>Structured append: this symbol's place in the sequence, from 1.</summary>
        Public Property PositionOfCode() As Integer
            Get
                Return mPositionOfCode
            End Get
            Set(ByVal value As Integer)
                mPositionOfCode = value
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
        ''' <summary>Turns the whole picture clockwise; assigning it (even the same value) rebuilds it.</summary>
        Public Property RotationAngle() As RotationAngles
            Get
                Return CType(mRotationDegrees \ 90, RotationAngles)
            End Get
            Set(ByVal value As RotationAngles)
                mRotationDegrees = CInt(value) * 90
                SymbolChanged()
            End Set
        End Property

#End Region

        ''' <summary>Settings that cannot be encoded are told in red where the symbol would be.</summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not DoPaint Then Exit Sub
            Try
                GetLayout()
            Catch ex As Exception
                e.Graphics.DrawString(ex.Message, Font, Brushes.Red, ClientRectangle)
            End Try
        End Sub

#Region "Drawing"
        ''' <summary>The symbol and its quiet zone, whole pixels round its size; throws when the settings cannot be encoded.</summary>
        Protected Overrides Function LayoutSymbol(ByVal dpi As Single) As BarcodeDrawing.SymbolLayout
            Try
                mDark = MaxicodeSymbol.Grid(MaxicodeSymbol.Encode(mMode, mZipCode, mCountryCode, mServiceClass, TildeExpanded(If(DataToEncode, ""), False), mNumberOfCodes, mPositionOfCode))
            Catch ex As Exception
                Throw New ArgumentException(ex.Message, ex)
            End Try
            Dim w As Single = ModuleInches * dpi
            Return New BarcodeDrawing.SymbolLayout With {.Width = CInt(Math.Ceiling(32 * w)), .Height = CInt(Math.Ceiling(SymbolHeight(w)))}
        End Function

        ''' <summary>Height of the symbol and its quiet zone for modules w wide: 32 row pitches
        ''' (w·√3/2), one hexagon from vertex to vertex (2w/√3) and a module above and below.</summary>
        Private Shared Function SymbolHeight(ByVal w As Single) As Single
            Return w * CSng(2 + 32 * Math.Sqrt(3) / 2 + 2 / Math.Sqrt(3))
        End Function

        ''' <summary>
        ''' The symbol with a one-module quiet zone: pointed-top hexagons of width w, rows w·√3/2
        ''' apart, odd rows half a module to the right, and the bull's-eye (three dark rings round a
        ''' light centre) on the centre of row 16, column 14.
        ''' </summary>
        Protected Overrides Sub DrawSymbol(ByVal g As Graphics, ByVal lay As BarcodeDrawing.SymbolLayout)
            g.PixelOffsetMode = Drawing2D.PixelOffsetMode.Default
            Dim dark As Boolean(,) = mDark, left As Single = lay.Origin.X, top As Single = lay.Origin.Y
            Dim w As Single = ModuleInches * lay.Resolution
            Dim v As Single = w * 2 / CSng(Math.Sqrt(3))          ' vertex to vertex
            Dim rowPitch As Single = w * CSng(Math.Sqrt(3)) / 2
            Dim x0 As Single = left + w, y0 As Single = top + w + v / 2
            Using ink As New SolidBrush(ForeColor), paper As New SolidBrush(BackColor)
                For r As Integer = 0 To MaxicodeSymbol.Rows - 1
                    For c As Integer = 0 To MaxicodeSymbol.Columns - 1
                        If Not dark(r, c) Then Continue For
                        Dim cx As Single = x0 + (c + 0.5F + If(r Mod 2 = 1, 0.5F, 0.0F)) * w
                        Dim cy As Single = y0 + r * rowPitch
                        g.FillPolygon(ink, New PointF() {New PointF(cx, cy - v / 2), New PointF(cx + w / 2, cy - v / 4), New PointF(cx + w / 2, cy + v / 4),
                                                         New PointF(cx, cy + v / 2), New PointF(cx - w / 2, cy + v / 4), New PointF(cx - w / 2, cy - v / 4)})
                    Next
                Next
                Dim fx As Single = x0 + 14.5F * w, fy As Single = y0 + 16 * rowPitch
                ' Six equal steps of 0.74 module from the outer dark ring inwards.
                For k As Integer = 6 To 1 Step -1
                    Dim radius As Single = 0.74F * k * w
                    g.FillEllipse(If(k Mod 2 = 0, ink, paper), fx - radius, fy - radius, 2 * radius, 2 * radius)
                Next
            End Using
        End Sub
#End Region
    End Class
End Namespace
