Imports System.Drawing.Imaging

Namespace Windows.Forms.BarcodeDrawing

    ''' <summary>
    ''' A line of text in a laid-out symbol. The font is sized in device pixels and the bounds are
    ''' in pixels before rotation.
    ''' </summary>
    Public Class LayoutText
        Public Text As String
        Public Font As Font
        Public Color As Color
        Public Bounds As RectangleF
        Public Alignment As StringAlignment = StringAlignment.Center
    End Class

    ''' <summary>
    ''' A symbol laid out at one resolution: the bars (or dark modules) as whole-pixel rectangles
    ''' and the text lines, all before rotation. Bars are drawn in the control's ForeColor on its
    ''' BackColor.
    ''' </summary>
    Public Class SymbolLayout
        Public Width As Integer
        Public Height As Integer
        Public Resolution As Single
        Public ReadOnly Bars As New List(Of Rectangle)
        Public ReadOnly Texts As New List(Of LayoutText)
        ''' <summary>Where the symbol's (0, 0) has been moved to by Offset.</summary>
        Public Origin As PointF

        Public Sub Offset(ByVal dx As Integer, ByVal dy As Integer)
            Origin = New PointF(Origin.X + dx, Origin.Y + dy)
            For i As Integer = 0 To Bars.Count - 1
                Dim r As Rectangle = Bars(i)
                r.Offset(dx, dy)
                Bars(i) = r
            Next
            For Each t As LayoutText In Texts
                t.Bounds.Offset(dx, dy)
            Next
        End Sub

        ''' <summary>
        ''' Adds the dark modules of a ZXing module grid (one pixel per module), each module
        ''' moduleWidth by moduleHeight pixels, joining the dark runs of a row into one rectangle.
        ''' </summary>
        Public Sub AddMatrix(ByVal matrix As ZXing.Common.BitMatrix, ByVal moduleWidth As Integer, ByVal moduleHeight As Integer)
            For y As Integer = 0 To matrix.Height - 1
                Dim x As Integer = 0
                While x < matrix.Width
                    If matrix(x, y) Then
                        Dim start As Integer = x
                        While x < matrix.Width AndAlso matrix(x, y)
                            x += 1
                        End While
                        Bars.Add(New Rectangle(start * moduleWidth, y * moduleHeight, (x - start) * moduleWidth, moduleHeight))
                    Else
                        x += 1
                    End If
                End While
            Next
            Width = Math.Max(Width, matrix.Width * moduleWidth)
            Height = Math.Max(Height, matrix.Height * moduleHeight)
        End Sub

        Friend Sub DisposeFonts()
            For Each t As LayoutText In Texts
                t.Font.Dispose()
            Next
        End Sub
    End Class

    ''' <summary>
    ''' What the barcode controls share: the data, captions, margins, X dimension, resolution and
    ''' rotation, and the drawing of a laid-out symbol into a bitmap (Picture), a metafile
    ''' (IndependentEMF) or any Graphics (PaintOnGraphics). A derived control lays out only the
    ''' symbol itself (LayoutSymbol); margins and captions are put around it here. The layout is
    ''' built when first needed after a change and throws when the data cannot be encoded.
    ''' </summary>
    Public MustInherit Class BarcodeControlBase
        Inherits Control

        Private mDataToEncode As String = ""
        Private mApplyTilde As Boolean
        Private mDoPaint As Boolean = True
        Private mCaptionAbove As String = ""
        Private mCaptionBelow As String = ""
        Private mCaptionTopAlignment As StringAlignment = StringAlignment.Center
        Private mCaptionBottomAlignment As StringAlignment = StringAlignment.Center
        Private mCaptionTopColor As Color = Color.Black
        Private mCaptionBottomColor As Color = Color.Black
        Private mCaptionTopSpace As Single = 0.1!
        Private mCaptionBottomSpace As Single = 0.1!
        Private mCaptionFontAbove As Font = New Font("Arial", 9.0!, FontStyle.Regular, GraphicsUnit.Pixel)
        Private mCaptionFontBelow As Font = New Font("Arial", 9.0!, FontStyle.Regular, GraphicsUnit.Pixel)
        Private mLeftMarginCM As Single = 0.1!
        Private mTopMarginCM As Single = 0.1!
        Private mXDimensionCM As Single = 0.06!
        Private mResolutionCustomDPI As Single = 300.0!
        Private mResolutionPrinterToUse As String = "Default"
        Private mFitControlToBarcode As Boolean

        ''' <summary>Rotation in degrees (0, 90, 180 or 270), set through each control's RotationAngle.</summary>
        Protected mRotationDegrees As Integer
        ''' <summary>Each control's Resolutions value: 0 Screen, 1 Printer, 2 Custom.</summary>
        Protected mResolution As Integer
        ''' <summary>
        ''' Whether IndependentEMF is blank, not an error, for data the control cannot encode: set
        ''' where the item checks the data itself after reading it.
        ''' </summary>
        Protected mBlankForDataItCannotEncode As Boolean

        Private mLayout As SymbolLayout
        Private mPicture As Bitmap
        Private mEMF As Metafile

        Public Sub New()
            MyBase.New()
            MyBase.ForeColor = Color.Black
            MyBase.BackColor = Color.White
        End Sub

        ''' <summary>Lays out the symbol alone (no margins or captions) at dpi pixels per inch, from (0, 0).</summary>
        Protected MustOverride Function LayoutSymbol(ByVal dpi As Single) As SymbolLayout

        Public Property DataToEncode() As String
            Get
                Return mDataToEncode
            End Get
            Set(ByVal value As String)
                mDataToEncode = value
                SymbolChanged()
            End Set
        End Property

        Public Property ApplyTilde() As Boolean
            Get
                Return mApplyTilde
            End Get
            Set(ByVal value As Boolean)
                mApplyTilde = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>False while many settings are being loaded: the control does not repaint itself.</summary>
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
                mCaptionAbove = value
                SymbolChanged()
            End Set
        End Property

        Public Property CaptionBelow() As String
            Get
                Return mCaptionBelow
            End Get
            Set(ByVal value As String)
                mCaptionBelow = value
                SymbolChanged()
            End Set
        End Property

        Public Property CaptionTopAlignment() As StringAlignment
            Get
                Return mCaptionTopAlignment
            End Get
            Set(ByVal value As StringAlignment)
                mCaptionTopAlignment = value
                SymbolChanged()
            End Set
        End Property

        Public Property CaptionBottomAlignment() As StringAlignment
            Get
                Return mCaptionBottomAlignment
            End Get
            Set(ByVal value As StringAlignment)
                mCaptionBottomAlignment = value
                SymbolChanged()
            End Set
        End Property

        Public Property CaptionTopColor() As Color
            Get
                Return mCaptionTopColor
            End Get
            Set(ByVal value As Color)
                mCaptionTopColor = value
                SymbolChanged()
            End Set
        End Property

        Public Property CaptionBottomColor() As Color
            Get
                Return mCaptionBottomColor
            End Get
            Set(ByVal value As Color)
                mCaptionBottomColor = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Gap between the top caption and the symbol, in cm.</summary>
        Public Property CaptionTopSpace() As Single
            Get
                Return mCaptionTopSpace
            End Get
            Set(ByVal value As Single)
                mCaptionTopSpace = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Gap between the symbol and the bottom caption, in cm.</summary>
        Public Property CaptionBottomSpace() As Single
            Get
                Return mCaptionBottomSpace
            End Get
            Set(ByVal value As Single)
                mCaptionBottomSpace = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Caption font; a size in pixels is taken as screen pixels and scaled to the resolution.</summary>
        Public Property CaptionFontAbove() As Font
            Get
                Return mCaptionFontAbove
            End Get
            Set(ByVal value As Font)
                mCaptionFontAbove = value
                SymbolChanged()
            End Set
        End Property

        Public Property CaptionFontBelow() As Font
            Get
                Return mCaptionFontBelow
            End Get
            Set(ByVal value As Font)
                mCaptionFontBelow = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Quiet zone left and right of the symbol, in cm.</summary>
        Public Property LeftMarginCM() As Single
            Get
                Return mLeftMarginCM
            End Get
            Set(ByVal value As Single)
                mLeftMarginCM = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Quiet zone above and below the symbol and its captions, in cm.</summary>
        Public Property TopMarginCM() As Single
            Get
                Return mTopMarginCM
            End Get
            Set(ByVal value As Single)
                mTopMarginCM = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Width of the narrowest bar or module, in cm; drawn as whole device pixels.</summary>
        Public Property XDimensionCM() As Single
            Get
                Return mXDimensionCM
            End Get
            Set(ByVal value As Single)
                mXDimensionCM = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>XDimensionCM in thousandths of an inch.</summary>
        Public Property XDimensionMILS() As Single
            Get
                Return mXDimensionCM / 2.54! * 1000.0!
            End Get
            Set(ByVal value As Single)
                XDimensionCM = value / 1000.0! * 2.54!
            End Set
        End Property

        Public Property ResolutionCustomDPI() As Single
            Get
                Return mResolutionCustomDPI
            End Get
            Set(ByVal value As Single)
                mResolutionCustomDPI = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Printer whose resolution is used with Resolutions.Printer; "Default" or "" is the default printer.</summary>
        Public Property ResolutionPrinterToUse() As String
            Get
                Return mResolutionPrinterToUse
            End Get
            Set(ByVal value As String)
                mResolutionPrinterToUse = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>When True the control takes the size of the symbol on screen each time it is laid out.</summary>
        Public Property FitControlToBarcode() As Boolean
            Get
                Return mFitControlToBarcode
            End Get
            Set(ByVal value As Boolean)
                mFitControlToBarcode = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>The symbol as a bitmap at the chosen resolution, rotation included.</summary>
        Public ReadOnly Property Picture() As Image
            Get
                If mPicture Is Nothing Then
                    Dim lay As SymbolLayout = GetLayout()
                    Dim sz As Size = RotatedSize(lay)
                    Dim bmp As New Bitmap(sz.Width, sz.Height)
                    bmp.SetResolution(lay.Resolution, lay.Resolution)
                    Using g As Graphics = Graphics.FromImage(bmp)
                        g.PageUnit = GraphicsUnit.Pixel
                        Render(g, lay, 0, 0, 1, 1)
                    End Using
                    mPicture = bmp
                End If
                Return mPicture
            End Get
        End Property

        ''' <summary>
        ''' The symbol as a metafile, one unit per pixel of Picture, for drawing stretched to any
        ''' size. Reading it throws when the data cannot be encoded, unless
        ''' mBlankForDataItCannotEncode leaves it blank, as the control is on screen.
        ''' </summary>
        Public ReadOnly Property IndependentEMF() As Metafile
            Get
                If mEMF Is Nothing Then
                    Dim lay As SymbolLayout = Nothing
                    Try
                        lay = GetLayout()
                    Catch ex As Exception When mBlankForDataItCannotEncode
                    End Try
                    Dim sz As Size = If(lay Is Nothing, New Size(1, 1), RotatedSize(lay))
                    Dim emf As Metafile
                    Using bmp As New Bitmap(1, 1), reference As Graphics = Graphics.FromImage(bmp)
                        Dim hdc As IntPtr = reference.GetHdc()
                        Try
                            emf = New Metafile(hdc, New RectangleF(0, 0, sz.Width, sz.Height), MetafileFrameUnit.Pixel, EmfType.EmfPlusDual)
                        Finally
                            reference.ReleaseHdc(hdc)
                        End Try
                    End Using
                    Using g As Graphics = Graphics.FromImage(emf)
                        g.PageUnit = GraphicsUnit.Pixel
                        If lay IsNot Nothing Then Render(g, lay, 0, 0, 1, 1)
                    End Using
                    mEMF = emf
                End If
                Return mEMF
            End Get
        End Property

        ''' <summary>
        ''' Draws the symbol with its top-left corner at (x, y) on a Graphics in pixel units. The
        ''' symbol keeps its physical size: it is scaled by the Graphics' DPI over the layout's.
        ''' </summary>
        Public Sub PaintOnGraphics(ByVal g As Graphics, ByVal x As Single, ByVal y As Single)
            Dim lay As SymbolLayout = GetLayout()
            Render(g, lay, x, y, g.DpiX / lay.Resolution, g.DpiY / lay.Resolution)
        End Sub

        ''' <summary>Drops the laid-out symbol and its images after a setting changed.</summary>
        Protected Sub SymbolChanged()
            If mLayout IsNot Nothing Then mLayout.DisposeFonts()
            mLayout = Nothing
            If mPicture IsNot Nothing Then mPicture.Dispose()
            mPicture = Nothing
            If mEMF IsNot Nothing Then mEMF.Dispose()
            mEMF = Nothing
            If mDoPaint Then Invalidate()
        End Sub

        Protected Overrides Sub OnForeColorChanged(ByVal e As EventArgs)
            MyBase.OnForeColorChanged(e)
            SymbolChanged()
        End Sub

        Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
            MyBase.OnBackColorChanged(e)
            SymbolChanged()
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            SymbolChanged()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not mDoPaint Then Exit Sub
            Try
                Dim lay As SymbolLayout = GetLayout()
                Render(e.Graphics, lay, 0, 0, e.Graphics.DpiX / lay.Resolution, e.Graphics.DpiY / lay.Resolution)
            Catch ex As Exception
                ' Data that cannot be encoded leaves the control blank.
            End Try
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then SymbolChanged()
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>The resolution the symbol is laid out at, from the Resolution setting.</summary>
        Private Function CurrentDPI() As Single
            If mResolution = 2 Then Return mResolutionCustomDPI
            If mResolution = 1 Then
                Try
                    Dim settings As New System.Drawing.Printing.PrinterSettings()
                    If mResolutionPrinterToUse <> "" And mResolutionPrinterToUse <> "Default" Then settings.PrinterName = mResolutionPrinterToUse
                    Dim dpi As Integer = settings.DefaultPageSettings.PrinterResolution.X
                    If dpi > 0 Then Return dpi
                Catch ex As Exception
                    ' No such printer: the screen resolution is used.
                End Try
            End If
            Return ScreenDPI()
        End Function

        Private Shared Function ScreenDPI() As Single
            Try
                Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                    Return g.DpiX
                End Using
            Catch ex As Exception
                Return 96.0!
            End Try
        End Function

        ''' <summary>The symbol with its margins and captions, built once after each change.</summary>
        Protected Function GetLayout() As SymbolLayout
            If mLayout Is Nothing Then
                Dim dpi As Single = CurrentDPI()
                Dim lay As SymbolLayout = LayoutSymbol(dpi)
                lay.Resolution = dpi
                Dim above As LayoutText = Caption(mCaptionAbove, mCaptionFontAbove, mCaptionTopColor, mCaptionTopAlignment, dpi)
                Dim below As LayoutText = Caption(mCaptionBelow, mCaptionFontBelow, mCaptionBottomColor, mCaptionBottomAlignment, dpi)
                Dim lm As Integer = CmToPixels(mLeftMarginCM, dpi)
                Dim tm As Integer = CmToPixels(mTopMarginCM, dpi)
                Dim w As Integer = lay.Width
                If above IsNot Nothing Then w = Math.Max(w, CInt(Math.Ceiling(above.Bounds.Width)))
                If below IsNot Nothing Then w = Math.Max(w, CInt(Math.Ceiling(below.Bounds.Width)))

                Dim y As Integer = tm
                If above IsNot Nothing Then
                    y += CInt(Math.Ceiling(above.Bounds.Height)) + CmToPixels(mCaptionTopSpace, dpi)
                End If
                Dim symbolHeight As Integer = lay.Height
                lay.Offset(lm + (w - lay.Width) \ 2, y)
                If above IsNot Nothing Then
                    above.Bounds = New RectangleF(lm, tm, w, above.Bounds.Height)
                    lay.Texts.Add(above)
                End If
                y += symbolHeight
                If below IsNot Nothing Then
                    y += CmToPixels(mCaptionBottomSpace, dpi)
                    below.Bounds = New RectangleF(lm, y, w, below.Bounds.Height)
                    lay.Texts.Add(below)
                    y += CInt(Math.Ceiling(below.Bounds.Height))
                End If
                lay.Width = w + 2 * lm
                lay.Height = y + tm
                mLayout = lay

                If mFitControlToBarcode Then
                    Dim sz As Size = RotatedSize(lay)
                    Dim screenDots As Single = ScreenDPI()
                    Me.Size = New Size(CInt(Math.Ceiling(sz.Width * screenDots / dpi)), CInt(Math.Ceiling(sz.Height * screenDots / dpi)))
                End If
            End If
            Return mLayout
        End Function

        Private Function Caption(ByVal text As String, ByVal font As Font, ByVal color As Color, ByVal alignment As StringAlignment, ByVal dpi As Single) As LayoutText
            If text Is Nothing OrElse text = "" Then Return Nothing
            Dim t As New LayoutText With {.Text = text, .Font = PixelFont(font, dpi), .Color = color, .Alignment = alignment}
            Dim textSize As SizeF = MeasureText(text, t.Font)
            t.Bounds = New RectangleF(0, 0, textSize.Width, textSize.Height)
            Return t
        End Function

        Private Function RotatedSize(ByVal lay As SymbolLayout) As Size
            If mRotationDegrees = 90 Or mRotationDegrees = 270 Then Return New Size(lay.Height, lay.Width)
            Return New Size(lay.Width, lay.Height)
        End Function

        Private Sub Render(ByVal g As Graphics, ByVal lay As SymbolLayout, ByVal x As Single, ByVal y As Single, ByVal scaleX As Single, ByVal scaleY As Single)
            Dim state As Drawing2D.GraphicsState = g.Save()
            Try
                g.TranslateTransform(x, y)
                g.ScaleTransform(scaleX, scaleY)
                Select Case mRotationDegrees
                    Case 90
                        g.TranslateTransform(lay.Height, 0)
                        g.RotateTransform(90)
                    Case 180
                        g.TranslateTransform(lay.Width, lay.Height)
                        g.RotateTransform(180)
                    Case 270
                        g.TranslateTransform(0, lay.Width)
                        g.RotateTransform(270)
                End Select
                g.SmoothingMode = Drawing2D.SmoothingMode.None
                g.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
                Using back As New SolidBrush(BackColor)
                    g.FillRectangle(back, 0, 0, lay.Width, lay.Height)
                End Using
                DrawSymbol(g, lay)
                For Each t As LayoutText In lay.Texts
                    Using brush As New SolidBrush(t.Color), format As New StringFormat()
                        format.Alignment = t.Alignment
                        g.DrawString(t.Text, t.Font, brush, t.Bounds, format)
                    End Using
                Next
            Finally
                g.Restore(state)
            End Try
        End Sub

        ''' <summary>Draws the symbol itself (by default its bars) in ForeColor, over the BackColor already filled.</summary>
        Protected Overridable Sub DrawSymbol(ByVal g As Graphics, ByVal lay As SymbolLayout)
            Using bar As New SolidBrush(ForeColor)
                For Each r As Rectangle In lay.Bars
                    g.FillRectangle(bar, r)
                Next
            End Using
        End Sub

        ''' <summary>Whole device pixels for a length in cm.</summary>
        Protected Shared Function CmToPixels(ByVal cm As Single, ByVal dpi As Single) As Integer
            Return CInt(Math.Round(cm / 2.54 * dpi))
        End Function

        ''' <summary>The pixel size of one module: the X dimension in whole device pixels, at least one.</summary>
        Protected Function ModulePixels(ByVal dpi As Single) As Integer
            Return Math.Max(1, CmToPixels(mXDimensionCM, dpi))
        End Function

        ''' <summary>A copy of a font sized in device pixels at dpi (pixel-unit fonts count as 96 dpi screen pixels).</summary>
        Protected Shared Function PixelFont(ByVal font As Font, ByVal dpi As Single) As Font
            Return New Font(font.FontFamily, font.SizeInPoints * dpi / 72.0!, font.Style, GraphicsUnit.Pixel)
        End Function

        Protected Shared Function MeasureText(ByVal text As String, ByVal font As Font) As SizeF
            Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
                g.PageUnit = GraphicsUnit.Pixel
                Return g.MeasureString(text, font)
            End Using
        End Function

        ''' <summary>
        ''' Replaces the tilde escapes when ApplyTilde is set: ~~ is a tilde, ~dNNN the character
        ''' with code NNN, and ~1 the FNC1 field separator (ASCII 29 in 2-D symbols; in Code 128
        ''' ~1 to ~4 are FNC1 to FNC4, which ZXing takes as U+00F1 to U+00F4).
        ''' </summary>
        Protected Function TildeExpanded(ByVal data As String, ByVal code128 As Boolean) As String
            If Not mApplyTilde Then Return data
            Dim sb As New System.Text.StringBuilder()
            Dim i As Integer = 0
            While i < data.Length
                Dim c As Char = data(i)
                If c = "~"c And i + 1 < data.Length Then
                    Dim n As Char = data(i + 1)
                    If n = "~"c Then
                        sb.Append("~"c) : i += 2 : Continue While
                    ElseIf n = "1"c And Not code128 Then
                        sb.Append(ChrW(29)) : i += 2 : Continue While
                    ElseIf n >= "1"c And n <= "4"c And code128 Then
                        sb.Append(ChrW(&HF0 + AscW(n) - AscW("0"c))) : i += 2 : Continue While
                    ElseIf (n = "d"c Or n = "D"c) And i + 4 < data.Length AndAlso data.Substring(i + 2, 3).All(AddressOf Char.IsDigit) Then
                        sb.Append(ChrW(CInt(data.Substring(i + 2, 3)))) : i += 5 : Continue While
                    End If
                End If
                sb.Append(c)
                i += 1
            End While
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' The data for a 2-D symbol after the tilde escapes; a leading FNC1 (~1) asks for a GS1
        ''' symbol and is taken off, since ZXing puts it in itself.
        ''' </summary>
        Protected Function Data2D(ByRef gs1 As Boolean) As String
            Dim data As String = TildeExpanded(If(mDataToEncode, ""), False)
            gs1 = data.StartsWith(ChrW(29))
            If gs1 Then data = data.Substring(1)
            Return data
        End Function

        ''' <summary>Lays out a 2-D symbol from ZXing's module grid (margin 0, one pixel per module).</summary>
        Protected Function MatrixLayout(ByVal format As ZXing.BarcodeFormat, ByVal options As ZXing.Common.EncodingOptions, ByVal data As String, ByVal dpi As Single, Optional ByVal rowHeightFactor As Double = 1) As SymbolLayout
            options.Margin = 0
            options.Width = 0
            options.Height = 0
            Dim writer As New ZXing.BarcodeWriterGeneric With {.Format = format, .Options = options}
            Dim matrix As ZXing.Common.BitMatrix = writer.Encode(data)
            Dim m As Integer = ModulePixels(dpi)
            Dim lay As New SymbolLayout()
            lay.AddMatrix(matrix, m, Math.Max(1, CInt(Math.Round(rowHeightFactor * m))))
            Return lay
        End Function

    End Class

End Namespace
