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
    ''' Settings that cannot be encoded make Picture, IndependentEMF and PaintOnGraphics throw.
    ''' </summary>
    Public Class Maxicode
        Inherits UserControl

        ''' <summary>Nominal module width (flat side to flat side), 0.88 mm, in inches.</summary>
        Private Const ModuleInches As Single = 0.88F / 25.4F
        Private Const ScreenDPI As Single = 96.0F

        Private mApplyTilde As Boolean = True
        Private mData As String = ""
        Private mDoPaint As Boolean = True
        Private mCaptionAbove As String = "", mCaptionBelow As String = ""
        Private mCaptionTopAlignment As StringAlignment = StringAlignment.Center, mCaptionBottomAlignment As StringAlignment = StringAlignment.Center
        Private mCaptionTopColor As Color = Color.Black, mCaptionBottomColor As Color = Color.Black
        Private mCaptionTopSpace As Single = 0.1F, mCaptionBottomSpace As Single = 0.1F
        Private mCaptionFontAbove As New Font("Arial", 9.0F, FontStyle.Regular, GraphicsUnit.Pixel)
        Private mCaptionFontBelow As New Font("Arial", 9.0F, FontStyle.Regular, GraphicsUnit.Pixel)
        Private mMode As EncodingModes = EncodingModes.Mode2
        Private mCountryCode As String = "", mZipCode As String = "", mServiceClass As String = ""
        Private mNumberOfCodes As Integer = 1, mPositionOfCode As Integer = 1
        Private mResolution As Resolutions = Resolutions.Screen
        Private mCustomDPI As Single = 203.0F
        Private mPrinterToUse As String = ""
        Private mRotation As RotationAngles = RotationAngles.Zero_Degrees

        ' Built on demand after any change.
        Private mGrid As Boolean(,)
        Private mError As Exception
        Private mPicture As Bitmap
        Private mEMF As Metafile

        Public Sub New()
            MyBase.New()
            BackColor = Color.White
            ForeColor = Color.Black
        End Sub

#Region "Properties"
        ''' <summary>Tilde escapes in the data: ~~ a tilde, ~dNNN the character with code NNN
        ''' (e.g. ~d029 for GS), ~1 the field separator GS.</summary>
        Public Property ApplyTilde() As Boolean
            Get
                Return mApplyTilde
            End Get
            Set(ByVal value As Boolean)
                mApplyTilde = value
                Changed()
            End Set
        End Property
        ''' <summary>The message (the secondary message in modes 2 and 3).</summary>
        Public Property DataToEncode() As String
            Get
                Return mData
            End Get
            Set(ByVal value As String)
                mData = If(value, "")
                Changed()
            End Set
        End Property
        ''' <summary>While False the control does not paint itself (set while settings load).</summary>
        Public Property DoPaint() As Boolean
            Get
                Return mDoPaint
            End Get
            Set(ByVal value As Boolean)
                mDoPaint = value
                If value Then Invalidate()
            End Set
        End Property
        Public Property CaptionAbove() As String
            Get
                Return mCaptionAbove
            End Get
            Set(ByVal value As String)
                mCaptionAbove = If(value, "")
                Changed()
            End Set
        End Property
        Public Property CaptionBelow() As String
            Get
                Return mCaptionBelow
            End Get
            Set(ByVal value As String)
                mCaptionBelow = If(value, "")
                Changed()
            End Set
        End Property
        Public Property CaptionTopAlignment() As StringAlignment
            Get
                Return mCaptionTopAlignment
            End Get
            Set(ByVal value As StringAlignment)
                mCaptionTopAlignment = value
                Changed()
            End Set
        End Property
        Public Property CaptionBottomAlignment() As StringAlignment
            Get
                Return mCaptionBottomAlignment
            End Get
            Set(ByVal value As StringAlignment)
                mCaptionBottomAlignment = value
                Changed()
            End Set
        End Property
        Public Property CaptionTopColor() As Color
            Get
                Return mCaptionTopColor
            End Get
            Set(ByVal value As Color)
                mCaptionTopColor = value
                Changed()
            End Set
        End Property
        Public Property CaptionBottomColor() As Color
            Get
                Return mCaptionBottomColor
            End Get
            Set(ByVal value As Color)
                mCaptionBottomColor = value
                Changed()
            End Set
        End Property
        ''' <summary>Gap between the top caption and the symbol, in cm.</summary>
        Public Property CaptionTopSpace() As Single
            Get
                Return mCaptionTopSpace
            End Get
            Set(ByVal value As Single)
                mCaptionTopSpace = value
                Changed()
            End Set
        End Property
        ''' <summary>Gap between the symbol and the bottom caption, in cm.</summary>
        Public Property CaptionBottomSpace() As Single
            Get
                Return mCaptionBottomSpace
            End Get
            Set(ByVal value As Single)
                mCaptionBottomSpace = value
                Changed()
            End Set
        End Property
        ''' <summary>Caption font; its size is in pixels at 96 per inch, scaled with the resolution.</summary>
        Public Property CaptionFontAbove() As Font
            Get
                Return mCaptionFontAbove
            End Get
            Set(ByVal value As Font)
                mCaptionFontAbove = value
                Changed()
            End Set
        End Property
        Public Property CaptionFontBelow() As Font
            Get
                Return mCaptionFontBelow
            End Get
            Set(ByVal value As Font)
                mCaptionFontBelow = value
                Changed()
            End Set
        End Property
        Public Property EncodingMode() As EncodingModes
            Get
                Return mMode
            End Get
            Set(ByVal value As EncodingModes)
                mMode = value
                Changed()
            End Set
        End Property
        ''' <summary>Modes 2 and 3: the 3-digit country code (ISO 3166 numeric).</summary>
        Public Property CountryCode() As String
            Get
                Return mCountryCode
            End Get
            Set(ByVal value As String)
                mCountryCode = If(value, "")
                Changed()
            End Set
        End Property
        ''' <summary>Modes 2 and 3: the postal code (mode 2 up to 9 digits, mode 3 up to 6 characters).</summary>
        Public Property ZipCode() As String
            Get
                Return mZipCode
            End Get
            Set(ByVal value As String)
                mZipCode = If(value, "")
                Changed()
            End Set
        End Property
        ''' <summary>Modes 2 and 3: the 3-digit class of service.</summary>
        Public Property ServiceClass() As String
            Get
                Return mServiceClass
            End Get
            Set(ByVal value As String)
                mServiceClass = If(value, "")
                Changed()
            End Set
        End Property
        ''' <summary>Structured append: how many symbols carry the message (1 to 8).</summary>
        Public Property NumberOfCodes() As Integer
            Get
                Return mNumberOfCodes
            End Get
            Set(ByVal value As Integer)
                mNumberOfCodes = value
                Changed()
            End Set
        End Property
        ''' <summary>Structured append: this symbol's place in the sequence, from 1.</summary>
        Public Property PositionOfCode() As Integer
            Get
                Return mPositionOfCode
            End Get
            Set(ByVal value As Integer)
                mPositionOfCode = value
                Changed()
            End Set
        End Property
        Public Property Resolution() As Resolutions
            Get
                Return mResolution
            End Get
            Set(ByVal value As Resolutions)
                mResolution = value
                Changed()
            End Set
        End Property
        ''' <summary>Pixels per inch when Resolution is Custom.</summary>
        Public Property ResolutionCustomDPI() As Single
            Get
                Return mCustomDPI
            End Get
            Set(ByVal value As Single)
                mCustomDPI = value
                Changed()
            End Set
        End Property
        ''' <summary>The printer whose resolution Resolution = Printer takes ("" or "Default": the default printer).</summary>
        Public Property ResolutionPrinterToUse() As String
            Get
                Return mPrinterToUse
            End Get
            Set(ByVal value As String)
                mPrinterToUse = value
                If mResolution = Resolutions.Printer Then Changed()
            End Set
        End Property
        ''' <summary>Turns the whole picture clockwise; assigning it (even the same value) rebuilds it.</summary>
        Public Property RotationAngle() As RotationAngles
            Get
                Return mRotation
            End Get
            Set(ByVal value As RotationAngles)
                mRotation = value
                Changed()
            End Set
        End Property

        ''' <summary>The picture at the current resolution, rotation included.</summary>
        Public ReadOnly Property Picture() As Image
            Get
                If mPicture Is Nothing Then
                    Dim dpi As Single = CurrentDPI()
                    Dim size As SizeF = RotatedSize(dpi)
                    Dim bmp As New Bitmap(Math.Max(1, CInt(Math.Ceiling(size.Width))), Math.Max(1, CInt(Math.Ceiling(size.Height))))
                    bmp.SetResolution(dpi, dpi)
                    Using g As Graphics = Graphics.FromImage(bmp)
                        g.PageUnit = GraphicsUnit.Pixel
                        Render(g, 0, 0, dpi)
                    End Using
                    mPicture = bmp
                End If
                Return mPicture
            End Get
        End Property

        ''' <summary>The same drawing recorded in a metafile (pixel frame at the current resolution).</summary>
        Public ReadOnly Property IndependentEMF() As Metafile
            Get
                If mEMF Is Nothing Then
                    Dim dpi As Single = CurrentDPI()
                    Dim size As SizeF = RotatedSize(dpi)
                    Using reference As New Bitmap(1, 1), refGraphics As Graphics = Graphics.FromImage(reference)
                        Dim hdc As IntPtr = refGraphics.GetHdc()
                        Dim emf As New Metafile(hdc, New RectangleF(0, 0, size.Width, size.Height), MetafileFrameUnit.Pixel, EmfType.EmfPlusDual)
                        refGraphics.ReleaseHdc(hdc)
                        Using g As Graphics = Graphics.FromImage(emf)
                            g.PageUnit = GraphicsUnit.Pixel
                            Render(g, 0, 0, dpi)
                        End Using
                        mEMF = emf
                    End Using
                End If
                Return mEMF
            End Get
        End Property
#End Region

        ''' <summary>Draws the picture at (x, y) on a Graphics in pixel units, at its own resolution.</summary>
        Public Sub PaintOnGraphics(ByVal g As Graphics, ByVal x As Single, ByVal y As Single)
            Render(g, x, y, g.DpiX)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not mDoPaint Then Exit Sub
            Try
                PaintOnGraphics(e.Graphics, 0, 0)
            Catch ex As Exception
                e.Graphics.DrawString(ex.Message, Font, Brushes.Red, ClientRectangle)
            End Try
        End Sub

        Protected Overrides Sub OnForeColorChanged(ByVal e As EventArgs)
            MyBase.OnForeColorChanged(e)
            Changed()
        End Sub
        Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
            MyBase.OnBackColorChanged(e)
            Changed()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If mPicture IsNot Nothing Then mPicture.Dispose()
                If mEMF IsNot Nothing Then mEMF.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

#Region "Drawing"
        Private Sub Changed()
            mGrid = Nothing
            mError = Nothing
            If mPicture IsNot Nothing Then mPicture.Dispose()
            mPicture = Nothing
            If mEMF IsNot Nothing Then mEMF.Dispose()
            mEMF = Nothing
            If mDoPaint Then Invalidate()
        End Sub

        Private Function CurrentDPI() As Single
            If mResolution = Resolutions.Custom Then Return mCustomDPI
            If mResolution = Resolutions.Printer Then
                Try
                    Dim settings As New System.Drawing.Printing.PrinterSettings()
                    If mPrinterToUse <> "" And mPrinterToUse <> "Default" Then settings.PrinterName = mPrinterToUse
                    If settings.DefaultPageSettings.PrinterResolution.X > 0 Then Return settings.DefaultPageSettings.PrinterResolution.X
                Catch ex As Exception
                    ' No such printer: the screen resolution is used.
                End Try
            End If
            Return ScreenDPI
        End Function

        ''' <summary>The data with the tilde escapes replaced when ApplyTilde is on.</summary>
        Private Function MessageText() As String
            If Not mApplyTilde Then Return mData
            Return System.Text.RegularExpressions.Regex.Replace(mData, "~(~|1|[dD]\d{3})",
                Function(m) If(m.Value = "~~", "~", If(m.Value = "~1", ChrW(29).ToString(), ChrW(CInt(m.Value.Substring(2))).ToString())))
        End Function

        ''' <summary>The dark modules; throws when the settings cannot be encoded.</summary>
        Private Function SymbolGrid() As Boolean(,)
            If mGrid Is Nothing And mError Is Nothing Then
                Try
                    mGrid = MaxicodeSymbol.Grid(MaxicodeSymbol.Encode(mMode, mZipCode, mCountryCode, mServiceClass, MessageText(), mNumberOfCodes, mPositionOfCode))
                Catch ex As Exception
                    mError = ex
                End Try
            End If
            If mError IsNot Nothing Then Throw New ArgumentException(mError.Message, mError)
            Return mGrid
        End Function

        Private Shared Function ScaledFont(ByVal f As Font, ByVal dpi As Single) As Font
            Return New Font(f.FontFamily, f.Size * dpi / ScreenDPI, f.Style, GraphicsUnit.Pixel)
        End Function

        ''' <summary>Height of a caption band (text and gap) in pixels; 0 without text.</summary>
        Private Shared Function CaptionHeight(ByVal text As String, ByVal f As Font, ByVal spaceCM As Single, ByVal dpi As Single) As Single
            If text = "" Then Return 0
            Using scaled As Font = ScaledFont(f, dpi)
                Return scaled.GetHeight(dpi) + spaceCM / 2.54F * dpi
            End Using
        End Function

        ''' <summary>Width and height before rotation.</summary>
        Private Function UnrotatedSize(ByVal dpi As Single) As SizeF
            Dim w As Single = ModuleInches * dpi
            Return New SizeF(32 * w, SymbolHeight(w) + CaptionHeight(mCaptionAbove, mCaptionFontAbove, mCaptionTopSpace, dpi) + CaptionHeight(mCaptionBelow, mCaptionFontBelow, mCaptionBottomSpace, dpi))
        End Function

        ''' <summary>Height of the symbol and its quiet zone for modules w wide: 32 row pitches
        ''' (w·√3/2), one hexagon from vertex to vertex (2w/√3) and a module above and below.</summary>
        Private Shared Function SymbolHeight(ByVal w As Single) As Single
            Return w * CSng(2 + 32 * Math.Sqrt(3) / 2 + 2 / Math.Sqrt(3))
        End Function

        Private Function RotatedSize(ByVal dpi As Single) As SizeF
            Dim s As SizeF = UnrotatedSize(dpi)
            If mRotation = RotationAngles.Ninety_Degrees Or mRotation = RotationAngles.Two_Hundred_Seventy_Degrees Then Return New SizeF(s.Height, s.Width)
            Return s
        End Function

        ''' <summary>Draws captions and symbol with the top-left corner of the turned picture at (x, y).</summary>
        Private Sub Render(ByVal g As Graphics, ByVal x As Single, ByVal y As Single, ByVal dpi As Single)
            Dim dark As Boolean(,) = SymbolGrid()
            Dim size As SizeF = UnrotatedSize(dpi)
            Dim state As Drawing2D.GraphicsState = g.Save()
            g.SmoothingMode = Drawing2D.SmoothingMode.None
            g.TranslateTransform(x, y)
            Select Case mRotation
                Case RotationAngles.Ninety_Degrees
                    g.TranslateTransform(size.Height, 0)
                    g.RotateTransform(90)
                Case RotationAngles.One_Hundred_Eighty_Degrees
                    g.TranslateTransform(size.Width, size.Height)
                    g.RotateTransform(180)
                Case RotationAngles.Two_Hundred_Seventy_Degrees
                    g.TranslateTransform(0, size.Width)
                    g.RotateTransform(270)
            End Select
            Using back As New SolidBrush(BackColor)
                g.FillRectangle(back, 0, 0, size.Width, size.Height)
            End Using
            Dim top As Single = CaptionHeight(mCaptionAbove, mCaptionFontAbove, mCaptionTopSpace, dpi)
            DrawCaption(g, mCaptionAbove, mCaptionFontAbove, mCaptionTopColor, mCaptionTopAlignment, 0, size.Width, dpi)
            Dim w As Single = ModuleInches * dpi
            DrawSymbol(g, dark, 0, top, w)
            DrawCaption(g, mCaptionBelow, mCaptionFontBelow, mCaptionBottomColor, mCaptionBottomAlignment, top + SymbolHeight(w) + mCaptionBottomSpace / 2.54F * dpi, size.Width, dpi)
            g.Restore(state)
        End Sub

        Private Shared Sub DrawCaption(ByVal g As Graphics, ByVal text As String, ByVal f As Font, ByVal c As Color, ByVal alignment As StringAlignment, ByVal top As Single, ByVal width As Single, ByVal dpi As Single)
            If text = "" Then Exit Sub
            Using scaled As Font = ScaledFont(f, dpi), brush As New SolidBrush(c), format As New StringFormat()
                format.Alignment = alignment
                g.DrawString(text, scaled, brush, New RectangleF(0, top, width, scaled.GetHeight(dpi)), format)
            End Using
        End Sub

        ''' <summary>
        ''' The symbol with a one-module quiet zone: pointed-top hexagons of width w, rows w·√3/2
        ''' apart, odd rows half a module to the right, and the bull's-eye (three dark rings round a
        ''' light centre) on the centre of row 16, column 14.
        ''' </summary>
        Private Sub DrawSymbol(ByVal g As Graphics, ByVal dark As Boolean(,), ByVal left As Single, ByVal top As Single, ByVal w As Single)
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
