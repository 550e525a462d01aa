Namespace Windows.Forms.MICRControl

    ''' <summary>Stroke weight of the printed characters: thinner or thicker than nominal to make up
    ''' for ink spread.</summary>
    Public Enum PrintCharacterIntensities
        Minimum = 0
        Nominal = 1
        Maximum = 2
    End Enum

    ''' <summary>
    ''' Draws a MICR line in E-13B characters without a font: the digits 0-9 and the transit,
    ''' amount, on-us and dash symbols (typed as U+2446-U+2449 or as A, B, C, D), and spaces.
    ''' Each character is built from squares of the E-13B design grid (0.013 inch, 9 squares high,
    ''' 0.117 inch) and set right-aligned in a cell 0.116 inch wide; CharacterSpacing (inches) is
    ''' added between cells, so the default 0.009 gives the nominal 0.125 inch pitch.
    ''' Any other character makes MICRImage and PaintOnGraphics throw.
    ''' </summary>
    Public Class MICRControl
        Public Const GridInches As Single = 0.013F
        Public Const CellInches As Single = 0.116F
        Public Const HeightInches As Single = 0.117F
        ''' <summary>How far Minimum and Maximum move each stroke edge in or out, in inches.</summary>
        Private Const IntensityInches As Single = 0.001F

        ''' <summary>Each character as 9 rows of grid squares ("#" inked), top row first.</summary>
        Private Shared ReadOnly Glyphs As New Dictionary(Of Char, String())

        Private mData As String = "0123456789"
        Private mSpacing As Single = 0.009F
        Private mIntensity As PrintCharacterIntensities = PrintCharacterIntensities.Nominal
        Private mRotation As Global.RotationAngles = Global.RotationAngles.Zero_Degrees
        Private mImage As Bitmap

        Shared Sub New()
            AddGlyph("0", " #### ", " #  # ", " #  # ", " #  # ", "##  ##", "##  ##", "##  ##", "##  ##", "######")
            AddGlyph("1", "###  ", "  #  ", "  #  ", "  #  ", "  ## ", "  ## ", "  ## ", "  ## ", "#####")
            AddGlyph("2", "######", "     #", "     #", "     #", "######", "###   ", "###   ", "###   ", "######")
            AddGlyph("3", "##### ", "    # ", "    # ", "    # ", "######", "   ###", "   ###", "   ###", "######")
            AddGlyph("4", "#      ", "#      ", "#      ", "#   ###", "#######", "    ###", "    ###", "    ###", "    ###")
            AddGlyph("5", "######", "#     ", "#     ", "#     ", "######", "   ###", "   ###", "   ###", "######")
            AddGlyph("6", "##### ", "#     ", "#     ", "#     ", "######", "##  ##", "##  ##", "##  ##", "######")
            AddGlyph("7", "######", "     #", "     #", "     #", "   ###", "   ###", "   ###", "   ###", "   ###")
            AddGlyph("8", " #### ", " #  # ", " #  # ", " #  # ", "######", "##  ##", "##  ##", "##  ##", "######")
            AddGlyph("9", "######", "#    #", "#    #", "#    #", "######", "   ###", "   ###", "   ###", "   ###")
            ' Transit: a bar, then two squares at top and bottom.
            AddGlyph("A" & ChrW(&H2446), "##  ###", "##  ###", "##  ###", "##     ", "##     ", "##     ", "##  ###", "##  ###", "##  ###")
            ' Amount: two squares at top and bottom, then a bar.
            AddGlyph("B" & ChrW(&H2447), "###  ##", "###  ##", "###  ##", "     ##", "     ##", "     ##", "###  ##", "###  ##", "###  ##")
            ' On-us: two bars over the upper two thirds, then a square at the bottom.
            AddGlyph("C" & ChrW(&H2448), "##  ##  ", "##  ##  ", "##  ##  ", "##  ##  ", "##  ##  ", "##  ##  ", "      ##", "      ##", "      ##")
            ' Dash: two blocks side by side at mid height.
            AddGlyph("D" & ChrW(&H2449), "       ", "       ", "       ", "### ###", "### ###", "### ###", "       ", "       ", "       ")
            AddGlyph(" ", "", "", "", "", "", "", "", "", "")
        End Sub

        Private Shared Sub AddGlyph(ByVal keys As String, ByVal ParamArray rows() As String)
            For Each k As Char In keys
                Glyphs(k) = rows
            Next
        End Sub

        ''' <summary>The characters of the line.</summary>
        Public Property DataToEncode() As String
            Get
                Return mData
            End Get
            Set(ByVal value As String)
                mData = If(value, "")
                Changed()
            End Set
        End Property
        ''' <summary>Space added between character cells, in inches.</summary>
        Public Property CharacterSpacing() As Single
            Get
                Return mSpacing
            End Get
            Set(ByVal value As Single)
                mSpacing = value
                Changed()
            End Set
        End Property
        Public Property PrintIntensity() As PrintCharacterIntensities
            Get
                Return mIntensity
            End Get
            Set(ByVal value As PrintCharacterIntensities)
                mIntensity = value
                Changed()
            End Set
        End Property
        ''' <summary>Turns the line clockwise; assigning it (even the same value) rebuilds the image.</summary>
        Public Property RotationAngle() As Global.RotationAngles
            Get
                Return mRotation
            End Get
            Set(ByVal value As Global.RotationAngles)
                mRotation = value
                Changed()
            End Set
        End Property

        ''' <summary>The line at 480 pixels per inch, black on transparent, rotation included.</summary>
        Public ReadOnly Property MICRImage() As Bitmap
            Get
                If mImage Is Nothing Then mImage = Render(480.0F)
                Return mImage
            End Get
        End Property

        ''' <summary>Draws the line at (x, y) on a Graphics in pixel units, at the Graphics' resolution.</summary>
        Public Sub PaintOnGraphics(ByVal g As Graphics, ByVal x As Single, ByVal y As Single)
            Using bmp As Bitmap = Render(g.DpiX)
                g.DrawImage(bmp, x, y, bmp.Width, bmp.Height)
            End Using
        End Sub

        Private Sub Changed()
            If mImage IsNot Nothing Then mImage.Dispose()
            mImage = Nothing
        End Sub

        ''' <summary>
        ''' Renders the line at dpi pixels per inch. A pixel is inked when its centre lies in a
        ''' glyph square; Maximum and Minimum grow or shrink the strokes by IntensityInches, i.e. a
        ''' pixel is inked when any (Maximum) or every (Minimum) square within that distance is inked.
        ''' </summary>
        Private Function Render(ByVal dpi As Single) As Bitmap
            For Each c As Char In mData
                If Not Glyphs.ContainsKey(c) Then Throw New ArgumentException("The E-13B MICR characters are 0-9, transit, amount, on-us and dash; '" & c & "' cannot be drawn.")
            Next
            Dim n As Integer = mData.Length
            Dim width As Integer = Math.Max(1, CInt(Math.Ceiling((n * CellInches + Math.Max(0, n - 1) * mSpacing) * dpi)))
            Dim height As Integer = CInt(Math.Ceiling(HeightInches * dpi))
            Dim bmp As New Bitmap(width, height, Imaging.PixelFormat.Format32bppArgb)
            bmp.SetResolution(dpi, dpi)
            Dim unit As Single = GridInches * dpi
            Dim reach As Single = 0
            If mIntensity = PrintCharacterIntensities.Maximum Then reach = IntensityInches / GridInches
            If mIntensity = PrintCharacterIntensities.Minimum Then reach = -IntensityInches / GridInches
            For i As Integer = 0 To n - 1
                Dim rows As String() = Glyphs(mData(i))
                Dim glyphWidth As Integer = rows.Max(Function(r) r.Length)
                Dim right As Single = (i * (CellInches + mSpacing) + CellInches) * dpi
                Dim left As Single = right - glyphWidth * unit
                Dim px0 As Integer = Math.Max(0, CInt(Math.Floor(left - unit)))
                Dim px1 As Integer = Math.Min(width - 1, CInt(Math.Ceiling(right + unit)))
                For py As Integer = 0 To height - 1
                    For px As Integer = px0 To px1
                        If Inked(rows, (px + 0.5F - left) / unit, (py + 0.5F) / unit, reach) Then bmp.SetPixel(px, py, Color.Black)
                    Next
                Next
            Next
            Select Case mRotation
                Case Global.RotationAngles.Ninety_Degrees : bmp.RotateFlip(RotateFlipType.Rotate90FlipNone)
                Case Global.RotationAngles.One_Hundred_Eighty_Degrees : bmp.RotateFlip(RotateFlipType.Rotate180FlipNone)
                Case Global.RotationAngles.Two_Hundred_Seventy_Degrees : bmp.RotateFlip(RotateFlipType.Rotate270FlipNone)
            End Select
            Return bmp
        End Function

        ''' <summary>Whether the point (u, v), in grid squares, is inked once the strokes are moved
        ''' by reach squares (positive: outwards).</summary>
        Private Shared Function Inked(ByVal rows As String(), ByVal u As Single, ByVal v As Single, ByVal reach As Single) As Boolean
            Dim d As Single = Math.Abs(reach)
            Dim any As Boolean = False, all As Boolean = True
            For r As Integer = CInt(Math.Floor(v - d)) To CInt(Math.Floor(v + d))
                For c As Integer = CInt(Math.Floor(u - d)) To CInt(Math.Floor(u + d))
                    Dim ink As Boolean = r >= 0 AndAlso r < rows.Length AndAlso c >= 0 AndAlso c < rows(r).Length AndAlso rows(r)(c) = "#"c
                    any = any Or ink
                    all = all And ink
                Next
            Next
            Return If(reach < 0, all, any)
        End Function
    End Class
End Namespace
