Imports MidaDex.Windows.Forms.BarcodeDrawing

Namespace Windows.Forms.LinearBarCode

    ''' <summary>
    ''' Multiplying a member's value by 90 gives the rotation in degrees, which is how RotationAngle
    ''' stores it (Two_Hundred_Seventy_Degrees = 3 becomes 270).
    ''' </summary>
    Public Enum RotationAngles
        Zero_Degrees = 0
        Ninety_Degrees = 1
        One_Hundred_Eighty_Degrees = 2
        Two_Hundred_Seventy_Degrees = 3
    End Enum

    ''' <summary>
    ''' Held in the base class as a plain Integer (mResolution), so the member values must match the
    ''' integers the base class uses.
    ''' </summary>
    Public Enum Resolutions
        Screen = 0
        Printer = 1
        Custom = 2
    End Enum

    ''' <summary>
    ''' The linear symbologies. Labels save the member name (symbologyNamefromID), so the names
    ''' must not change.
    ''' </summary>
    Public Enum Symbologies
        Code39 = 0
        Code39FullASCII = 1
        Code93 = 2
        Code128 = 3
        GS1_128 = 4
        Ean13 = 5
        Ean8 = 6
        UPCa = 7
        UPCe = 8
        Interleaved2of5 = 9
        ITF14 = 10
        Codabar = 11
        MSI = 12
        Plessey = 13
        Postnet = 14
    End Enum

    ''' <summary>
    ''' The member name past its first three letters ("A", "B" or "C") is what Encode passes to
    ''' ZXing as the forced code set; Auto passes no hint.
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

    ''' <summary>
    ''' Linear (1-D) barcode control. ZXing gives the bar pattern; this control adds the optional
    ''' check characters, POSTNET and the EAN/UPC add-ons, and lays out the bars (narrow-to-wide
    ''' ratio, white bar increase, bearer bars) and the human-readable text.
    ''' </summary>
    Public Class Barcode
        Inherits BarcodeControlBase

        ''' <summary>
        ''' The position of each character is its Code 39 check value, so the order must not change:
        ''' the mod 43 check sums these indexes, and the check character is the one at index sum Mod
        ''' 43.
        ''' </summary>
        Private Const Code39Chars As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. $/+%"

        Private mSymbologyID As Symbologies = Symbologies.Code128
        Private mCode128Set As Code128CharacterSets = Code128CharacterSets.Auto
        Private mCheckCharacter As Boolean = True
        Private mCheckCharacterInText As Boolean = True
        Private mUPCESystem As String = "0"
        Private mShowText As Boolean = True
        Private mShowTextLocation As HRTextPositions = HRTextPositions.Bottom
        Private mTextFontColor As Color = Color.Black
        Private mTextMarginCM As Single = 0.05!
        Private mCharacterGrouping As Integer
        Private mWhiteBarIncrease As Single
        Private mBearerBarHorizontal As Integer
        Private mBearerBarVertical As Integer
        Private mNarrowToWideRatio As Single = 3.0!
        Private mBarHeightCM As Single = 1.0!
        Private mSuppSeparationCM As Single = 0.5!
        Private mPostnetHeightShort As Single = 0.127!
        Private mPostnetHeightTall As Single = 0.3226!
        Private mPostnetSpacing As Single = 0.066!
        Private mCODABARStartChar As String = "A"
        Private mCODABARStopChar As String = "B"

        ''' <summary>
        ''' The base class fields set here (margins, X dimension in cm) start every new linear
        ''' barcode with these defaults before any property is set.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            LeftMarginCM = 0.2!
            TopMarginCM = 0.2!
            XDimensionCM = 0.0305!
            ' The linear item tells of data its symbology refuses itself.
            mBlankForDataItCannotEncode = True
        End Sub

#Region " Properties "

        Public Property RotationAngle() As RotationAngles
            Get
                ' The rotation is kept in degrees and integer-divided by 90, so 270 gives 3
                ' (Two_Hundred_Seventy_Degrees); a value that is not a multiple of 90 rounds down,
                ' so 135 would read back as Ninety_Degrees.
                Return CType(mRotationDegrees \ 90, RotationAngles)
            End Get
            Set(ByVal value As RotationAngles)
                ' Stores degrees, not the enum value, then has the symbol redone like every other
                ' setter here.
                mRotationDegrees = CInt(value) * 90
                SymbolChanged()
            End Set
        End Property

        Public Property Resolution() As Resolutions
            Get
                ' The cast does not check the range: an integer outside 0 to 2 comes back as an
                ' undefined Resolutions value.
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

        Public Property Code128Set() As Code128CharacterSets
            Get
                Return mCode128Set
            End Get
            Set(ByVal value As Code128CharacterSets)
                mCode128Set = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Adds the optional check character (Code 39 mod 43, Interleaved 2 of 5 and MSI mod 10).</summary>
        Public Property CheckCharacter() As Boolean
            Get
                Return mCheckCharacter
            End Get
            Set(ByVal value As Boolean)
                mCheckCharacter = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Shows the optional check character in the human-readable text.</summary>
        Public Property CheckCharacterInText() As Boolean
            Get
                Return mCheckCharacterInText
            End Get
            Set(ByVal value As Boolean)
                mCheckCharacterInText = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>UPC-E number system, "0" or "1".</summary>
        Public Property UPCESystem() As String
            Get
                Return mUPCESystem
            End Get
            Set(ByVal value As String)
                mUPCESystem = value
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

        ''' <summary>Percent of the X dimension taken off each bar and given to the spaces (ink spread).</summary>
        Public Property WhiteBarIncrease() As Single
            Get
                Return mWhiteBarIncrease
            End Get
            Set(ByVal value As Single)
                mWhiteBarIncrease = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Thickness of the bearer bars above and below the bars, in X dimensions (0: none).</summary>
        Public Property BearerBarHorizontal() As Integer
            Get
                Return mBearerBarHorizontal
            End Get
            Set(ByVal value As Integer)
                mBearerBarHorizontal = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Thickness of the bearer bars left and right of the bars, in X dimensions (0: none).</summary>
        Public Property BearerBarVertical() As Integer
            Get
                Return mBearerBarVertical
            End Get
            Set(ByVal value As Integer)
                mBearerBarVertical = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Wide element width over narrow, for the two-width symbologies.</summary>
        Public Property NarrowToWideRatio() As Single
            Get
                Return mNarrowToWideRatio
            End Get
            Set(ByVal value As Single)
                mNarrowToWideRatio = value
                SymbolChanged()
            End Set
        End Property

        Public Property BarHeightCM() As Single
            Get
                Return mBarHeightCM
            End Get
            Set(ByVal value As Single)
                mBarHeightCM = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Gap before an EAN/UPC 2- or 5-digit add-on, in cm.</summary>
        Public Property SuppSeparationCM() As Single
            Get
                Return mSuppSeparationCM
            End Get
            Set(ByVal value As Single)
                mSuppSeparationCM = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>POSTNET short bar height, in cm.</summary>
        Public Property PostnetHeightShort() As Single
            Get
                Return mPostnetHeightShort
            End Get
            Set(ByVal value As Single)
                mPostnetHeightShort = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>POSTNET tall bar height, in cm.</summary>
        Public Property PostnetHeightTall() As Single
            Get
                Return mPostnetHeightTall
            End Get
            Set(ByVal value As Single)
                mPostnetHeightTall = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>POSTNET space between bars, in cm (the bars are one X dimension wide).</summary>
        Public Property PostnetSpacing() As Single
            Get
                Return mPostnetSpacing
            End Get
            Set(ByVal value As Single)
                mPostnetSpacing = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Codabar start character, A to D.</summary>
        Public Property CODABARStartChar() As String
            Get
                Return mCODABARStartChar
            End Get
            Set(ByVal value As String)
                mCODABARStartChar = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>Codabar stop character, A to D.</summary>
        Public Property CODABARStopChar() As String
            Get
                Return mCODABARStopChar
            End Get
            Set(ByVal value As String)
                mCODABARStopChar = value
                SymbolChanged()
            End Set
        End Property

        ''' <summary>
        ''' Case-insensitive, so "ean13" gives Ean13; Enum.Parse throws ArgumentException for a name
        ''' that matches no member and also accepts numeric strings.
        ''' </summary>
        Public Function sybologyIDfromName(ByVal strSymbologyName As String) As Symbologies
            Return CType([Enum].Parse(GetType(Symbologies), strSymbologyName, True), Symbologies)
        End Function

        Public Function symbologyNamefromID(ByVal iSymbologyID As Symbologies) As String
            ' Enum.GetName returns Nothing for a value that is not a defined member; EncodeEanUpc
            ' uses this name in its error message.
            Return [Enum].GetName(GetType(Symbologies), iSymbologyID)
        End Function

#End Region

#Region " Encoding "

        ''' <summary>What one symbol encodes to: its modules (or elements) and its human-readable text.</summary>
        Private Class LinearSymbol
            ''' <summary>
            ''' Module patterns hold one entry per module (True for bar); two-width patterns are
            ''' only read for their runs, whose lengths PatternBars classes as narrow or wide.
            ''' Nothing marks POSTNET, which sets Digits instead.
            ''' </summary>
            Public Pattern As Boolean()
            ''' <summary>Narrow/wide symbologies: each element is drawn narrow or wide by NarrowToWideRatio.</summary>
            Public TwoWidths As Boolean
            Public Text As String = ""
            ''' <summary>EAN/UPC: the digits with the check digit, for the text under the guards.</summary>
            Public Digits As String
            ''' <summary>
            ''' Set only for EAN/UPC data with a 2- or 5-digit tail; LayoutSymbol treats Nothing as
            ''' "no add-on".
            ''' </summary>
            Public AddOn As Boolean()
            Public AddOnText As String = ""
        End Class

        Private Function Encode() As LinearSymbol
            ' Null data is taken as empty, so the digit-only symbologies reject it in Digits
            ' rather than failing on Nothing.
            Dim data As String = If(DataToEncode, "")
            Dim s As New LinearSymbol()
            ' The text shown defaults to the raw data; the symbology cases below overwrite it
            ' where the encoded content differs.
            s.Text = data
            Select Case mSymbologyID
                Case Symbologies.Code39, Symbologies.Code39FullASCII
                    Dim content As String = data
                    If mSymbologyID = Symbologies.Code39FullASCII Then
                        ' Full ASCII maps each character to one or two standard-set characters, so
                        ' the check below is computed over the mapped content, not the typed data.
                        content = Code39Extended(data)
                    Else
                        For Each c As Char In data
                            ' Plain Code 39 refuses lowercase and any character outside
                            ' Code39Chars, and the message names the first such character.
                            If Code39Chars.IndexOf(c) < 0 Then Throw New ArgumentException("Code 39 cannot encode '" & c & "'.")
                        Next
                    End If
                    If mCheckCharacter Then
                        Dim sum As Integer = 0
                        For Each c As Char In content
                            ' Example: "AB" sums 10 + 11 = 21, and 21 Mod 43 = 21 selects "L", so
                            ' "ABL" is encoded.
                            sum += Code39Chars.IndexOf(c)
                        Next
                        Dim check As Char = Code39Chars(sum Mod 43)
                        content &= check
                        ' For full ASCII the check character is appended to the text as is, after
                        ' the data the user typed.
                        If mCheckCharacterInText Then s.Text &= check
                    End If
                    s.Pattern = New ZXing.OneD.Code39Writer().encode(content)
                    s.TwoWidths = True
                Case Symbologies.Code93
                    s.Pattern = New ZXing.OneD.Code93Writer().encode(data)
                Case Symbologies.Code128, Symbologies.GS1_128
                    Dim hints As New Dictionary(Of ZXing.EncodeHintType, Object)
                    ' The same content string is the one sent to ZXing and, for Code 128, the
                    ' basis of the text shown.
                    Dim content As String = TildeExpanded(data, True)
                    If mSymbologyID = Symbologies.GS1_128 Then
                        ' The application identifiers may be typed in brackets; they are shown, not encoded.
                        content = content.Replace("(", "").Replace(")", "")
                        hints(ZXing.EncodeHintType.GS1_FORMAT) = True
                    End If
                    ' For example SetB becomes the hint value "B".
                    If mCode128Set <> Code128CharacterSets.Auto Then hints(ZXing.EncodeHintType.FORCE_CODE_SET) = mCode128Set.ToString().Substring(3)
                    s.Pattern = New ZXing.OneD.Code128Writer().encode(content, hints)
                    ' Characters U+00F1 to U+00F4 are what ZXing's Code128Writer reads as the
                    ' function codes FNC1 to FNC4, so they are dropped from the shown text while
                    ' staying in the encoded content.
                    If mSymbologyID = Symbologies.Code128 Then s.Text = New String(content.Where(Function(c) AscW(c) < &HF1 Or AscW(c) > &HF4).ToArray())
                Case Symbologies.Ean13, Symbologies.Ean8, Symbologies.UPCa, Symbologies.UPCe
                    ' EncodeEanUpc fills Pattern, Digits, Text and the add-on itself; Digits being
                    ' set makes the grouping step below skip these symbologies.
                    EncodeEanUpc(data, s)
                Case Symbologies.Interleaved2of5, Symbologies.ITF14
                    Dim content As String = Digits(data)
                    If mSymbologyID = Symbologies.ITF14 Then
                        ' CalculateChecksumDigitModulo10 returns its input with the check digit
                        ' appended, so 13 digits become 14.
                        If content.Length = 13 Then content = ZXing.OneD.OneDimensionalCodeWriter.CalculateChecksumDigitModulo10(content)
                        ' A 14-digit entry is accepted only if recomputing the check from its
                        ' first 13 digits gives back the same string; any other length is refused.
                        If content.Length <> 14 OrElse ZXing.OneD.OneDimensionalCodeWriter.CalculateChecksumDigitModulo10(content.Substring(0, 13)) <> content Then Throw New ArgumentException("ITF-14 takes 13 digits, or 14 with a correct check digit.")
                        s.Text = content
                    ElseIf mCheckCharacter Then
                        content = ZXing.OneD.OneDimensionalCodeWriter.CalculateChecksumDigitModulo10(content)
                        ' Without CheckCharacterInText the text stays the data without the check
                        ' digit.
                        If mCheckCharacterInText Then s.Text = content
                    End If
                    ' Interleaved 2 of 5 encodes digits in pairs, so an odd count gets a leading
                    ' zero; the text shown is set before this and does not include that zero.
                    If content.Length Mod 2 = 1 Then content = "0" & content
                    s.Pattern = New ZXing.OneD.ITFWriter().encode(content)
                    s.TwoWidths = True
                Case Symbologies.Codabar
                    ' The start and stop characters wrap the data only in the encoded content; the
                    ' text shown is the bare data.
                    s.Pattern = New ZXing.OneD.CodaBarWriter().encode(mCODABARStartChar & data & mCODABARStopChar)
                    s.TwoWidths = True
                Case Symbologies.MSI
                    Dim content As String = Digits(data)
                    If mCheckCharacter Then
                        ' The Luhn digit is taken over the digits as typed, then appended.
                        content &= LuhnDigit(content)
                        If mCheckCharacterInText Then s.Text = content
                    End If
                    s.Pattern = New ZXing.OneD.MSIWriter().encode(content)
                    s.TwoWidths = True
                Case Symbologies.Plessey
                    s.Pattern = New ZXing.OneD.PlesseyWriter().encode(data)
                    s.TwoWidths = True
                Case Symbologies.Postnet
                    Dim content As String = Digits(data)
                    ' AscW - 48 is the digit value. Example: "12345" sums to 15.
                    Dim sum As Integer = content.Sum(Function(c) AscW(c) - 48)
                    ' The check digit makes the total a multiple of 10: for sum 15 it is (10 - 5)
                    ' Mod 10 = 5, giving "123455"; a sum already ending in 0 gives 0, not 10.
                    ' Pattern stays Nothing, which is how LayoutSymbol recognises POSTNET.
                    s.Digits = content & CStr((10 - sum Mod 10) Mod 10)
                Case Else
                    Throw New ArgumentException("Unknown symbology " & CInt(mSymbologyID))
            End Select
            ' Grouping is skipped whenever Digits is set (EAN/UPC and POSTNET), because the
            ' EAN/UPC layout cuts s.Text by fixed character positions that inserted spaces would
            ' shift.
            If mCharacterGrouping > 0 And s.Digits Is Nothing Then
                Dim grouped As New System.Text.StringBuilder()
                For i As Integer = 0 To s.Text.Length - 1
                    ' Example: "ABCDEFG" with grouping 3 becomes "ABC DEF G"; no space goes before
                    ' the first character or after the last.
                    If i > 0 And i Mod mCharacterGrouping = 0 Then grouped.Append(" "c)
                    grouped.Append(s.Text(i))
                Next
                s.Text = grouped.ToString()
            End If
            Return s
        End Function

        ''' <summary>
        ''' EAN-13, EAN-8, UPC-A and UPC-E. The check digit may be left out; digits past the main
        ''' number (2 or 5 of them) are the add-on. UPC-E takes the 6 digits (7 with the check)
        ''' after the number system in UPCESystem.
        ''' </summary>
        Private Sub EncodeEanUpc(ByVal data As String, ByVal s As LinearSymbol)
            Dim content As String = Digits(data)
            ' The length without check digit and without add-on; UPC-E counts only its six digits
            ' because the number system comes from UPCESystem.
            Dim mainLength As Integer
            Select Case mSymbologyID
                Case Symbologies.Ean13 : mainLength = 12
                Case Symbologies.Ean8 : mainLength = 7
                Case Symbologies.UPCa : mainLength = 11
                Case Else : mainLength = 6
            End Select
            Dim addOn As String = ""
            For Each extra As Integer In {0, 2, 5}
                ' Tries no add-on first, then 2, then 5, each with and without a check digit. For
                ' EAN-13, 13 digits are the number with its check; 15 are 13 plus a 2-digit
                ' add-on; 17 are 12 plus a 5-digit add-on.
                If content.Length = mainLength + extra Or content.Length = mainLength + 1 + extra Then
                    addOn = content.Substring(content.Length - extra)
                    content = content.Substring(0, content.Length - extra)
                    Exit For
                End If
                ' Reached only when all three tries failed, since a match leaves the loop with
                ' Exit For first.
                If extra = 5 Then Throw New ArgumentException(symbologyNamefromID(mSymbologyID) & " takes " & mainLength & " digits (or " & mainLength + 1 & " with the check digit), then an optional 2- or 5-digit add-on.")
            Next

            ' UPC-A is EAN-13 with a leading 0 (ZXing's UPCAWriter does the same).
            Dim writer As ZXing.OneD.OneDimensionalCodeWriter
            Select Case mSymbologyID
                Case Symbologies.Ean13, Symbologies.UPCa : writer = New ZXing.OneD.EAN13Writer()
                Case Symbologies.Ean8 : writer = New ZXing.OneD.EAN8Writer()
                Case Else
                    writer = New ZXing.OneD.UPCEWriter()
                    ' UPC-E content becomes 7 digits (number system plus six) or 8 with the check
                    ' digit.
                    content = mUPCESystem & content
            End Select
            ' A length equal to mainLength (plus one for the added UPC-E number system) means the
            ' check digit was left out and is computed here.
            If content.Length = mainLength + If(mSymbologyID = Symbologies.UPCe, 1, 0) Then
                ' UPC-E's check digit is that of the UPC-A number it stands for.
                Dim full As String = If(mSymbologyID = Symbologies.UPCe, ZXing.OneD.UPCEReader.convertUPCEtoUPCA(content), content)
                ' The checksum function returns full plus one digit, and Substring(full.Length)
                ' keeps only that digit. Example: EAN-13 "590123412345" weighs its digits 1,3,1,3…
                ' to 83, so the check is 7; for UPC-E the digit comes from the expanded UPC-A
                ' number, not the short one.
                content &= ZXing.OneD.OneDimensionalCodeWriter.CalculateChecksumDigitModulo10(full).Substring(full.Length)
            End If
            ' ZXing rejects a wrong check digit.
            s.Pattern = writer.encode(If(mSymbologyID = Symbologies.UPCa, "0" & content, content))
            ' Digits and Text both hold the full number with its check; the UPC-A text stays 12
            ' digits without the leading 0 given to the EAN-13 writer, which the text groups in
            ' LayoutSymbol rely on.
            s.Digits = content
            s.Text = content
            If addOn <> "" Then
                s.AddOn = AddOnPattern(addOn)
                s.AddOnText = addOn
            End If
        End Sub

        Private Shared Function Digits(ByVal data As String) As String
            ' Empty input is refused too, so every symbology using this gets at least one digit;
            ' the data comes back unchanged.
            If data = "" OrElse Not data.All(Function(c) c >= "0"c And c <= "9"c) Then Throw New ArgumentException("This symbology takes digits only.")
            Return data
        End Function

        ''' <summary>MSI mod 10 (Luhn) check digit.</summary>
        Private Shared Function LuhnDigit(ByVal digits As String) As String
            Dim sum As Integer = 0
            For i As Integer = 0 To digits.Length - 1
                ' Walks from the rightmost digit; i = 0 is that digit, and every other one from
                ' there on is doubled.
                Dim d As Integer = AscW(digits(digits.Length - 1 - i)) - 48
                If i Mod 2 = 0 Then d *= 2
                ' Adds the digits of each product, so a doubled 7 (14) counts as 1 + 4 = 5.
                ' Example: "1234" gives 8 + 3 + 4 + 1 = 16, so the check digit is 4.
                sum += d \ 10 + d Mod 10
            Next
            Return CStr((10 - sum Mod 10) Mod 10)
        End Function

        ''' <summary>Code 39 full ASCII: each character as one or two characters of the standard set.</summary>
        Private Shared Function Code39Extended(ByVal data As String) As String
            Dim sb As New System.Text.StringBuilder()
            For Each c As Char In data
                Dim a As Integer = AscW(c)
                ' Digits, capitals, space, "-" and "." are already in the standard set and pass
                ' through as one character.
                If (a >= 48 And a <= 57) Or (a >= 65 And a <= 90) Or c = " "c Or c = "-"c Or c = "."c Then
                    sb.Append(c)
                ElseIf a = 0 Then
                    sb.Append("%U")
                ElseIf a <= 26 Then
                    ' Control characters 1 to 26 become "$" and a letter: 1 gives "$A", 26 gives
                    ' "$Z".
                    sb.Append("$"c).Append(ChrW(64 + a))
                ElseIf a <= 31 Then
                    sb.Append("%"c).Append(ChrW(65 + a - 27))
                ElseIf a <= 47 Then
                    ' Punctuation 33 to 47 becomes "/" and a letter: "!" (33) gives "/A", "/" (47)
                    ' gives "/O"; space, "-" and "." never reach here since they matched above.
                    sb.Append("/"c).Append(ChrW(65 + a - 33))
                ElseIf a = 58 Then
                    sb.Append("/Z")
                ElseIf a <= 63 Then
                    sb.Append("%"c).Append(ChrW(70 + a - 59))
                ElseIf a = 64 Then
                    sb.Append("%V")
                ElseIf a <= 95 Then
                    sb.Append("%"c).Append(ChrW(75 + a - 91))
                ElseIf a = 96 Then
                    sb.Append("%W")
                ElseIf a <= 122 Then
                    ' Lowercase becomes "+" and the capital: "a" (97) gives "+A".
                    sb.Append("+"c).Append(ChrW(a - 32))
                ElseIf a <= 127 Then
                    sb.Append("%"c).Append(ChrW(80 + a - 123))
                Else
                    ' Anything above 127 has no full ASCII form.
                    Throw New ArgumentException("Code 39 full ASCII cannot encode '" & c & "'.")
                End If
            Next
            Return sb.ToString()
        End Function

        ''' <summary>EAN/UPC 2- or 5-digit add-on: guard 1011, then the digits in L or G code joined by 01.</summary>
        Private Shared Function AddOnPattern(ByVal digits As String) As Boolean()
            Dim lCodes() As String = {"0001101", "0011001", "0010011", "0111101", "0100011", "0110001", "0101111", "0111011", "0110111", "0001011"}
            Dim gCodes() As String = {"0100111", "0110011", "0011011", "0100001", "0011101", "0111001", "0000101", "0010001", "0001001", "0010111"}
            Dim parity As String
            If digits.Length = 2 Then
                ' Two-digit parity follows the value mod 4: "12" gives 0, so both digits use L
                ' codes.
                parity = {"LL", "LG", "GL", "GG"}(CInt(digits) Mod 4)
            Else
                Dim d() As Integer = digits.Select(Function(c) AscW(c) - 48).ToArray()
                ' Weights 3 on the 1st, 3rd and 5th digits and 9 on the 2nd and 4th. Example:
                ' "52495" gives 3 × 14 + 9 × 11 = 141, so check 1 picks "GLGLL".
                Dim check As Integer = (3 * (d(0) + d(2) + d(4)) + 9 * (d(1) + d(3))) Mod 10
                parity = {"GGLLL", "GLGLL", "GLLGL", "GLLLG", "LGGLL", "LLGGL", "LLLGG", "LGLGL", "LGLLG", "LLGLG"}(check)
            End If
            ' A 2-digit add-on comes to 4 + 7 + 2 + 7 = 20 modules, a 5-digit one to 4 + 35 + 8 =
            ' 47.
            Dim bits As New System.Text.StringBuilder("1011")
            For i As Integer = 0 To digits.Length - 1
                If i > 0 Then bits.Append("01")
                Dim d As Integer = AscW(digits(i)) - 48
                ' Each table is indexed by the digit value, and the parity letter at the same
                ' position chooses the table.
                bits.Append(If(parity(i) = "L"c, lCodes(d), gCodes(d)))
            Next
            Return bits.ToString().Select(Function(c) c = "1"c).ToArray()
        End Function

#End Region

#Region " Layout "

        ''' <summary>
        ''' Turns a pattern into bar rectangles (x and width only) from x = 0, and returns its width.
        ''' Module patterns take m pixels a module; two-width patterns take m for a narrow element
        ''' and NarrowToWideRatio * m for a wide one, narrow being the shortest run of its colour.
        ''' </summary>
        Private Function PatternBars(ByVal pattern As Boolean(), ByVal twoWidths As Boolean, ByVal m As Integer, ByVal bars As List(Of Rectangle)) As Integer
            ' Leading and trailing False entries are skipped so the first bar starts at x = 0 and
            ' no space is counted after the last bar.
            Dim first As Integer = Array.IndexOf(pattern, True)
            Dim last As Integer = Array.LastIndexOf(pattern, True)
            Dim runs As New List(Of Integer)
            Dim i As Integer = first
            While i <= last
                Dim start As Integer = i
                While i <= last AndAlso pattern(i) = pattern(start)
                    i += 1
                End While
                ' Runs alternate bar, space, bar…, starting with a bar because scanning starts at
                ' the first True.
                runs.Add(i - start)
            End While
            Dim narrowBar As Integer = Integer.MaxValue, narrowSpace As Integer = Integer.MaxValue
            For r As Integer = 0 To runs.Count - 1
                ' Narrow is judged apart for bars (even runs) and spaces (odd runs), as the
                ' shortest run of each.
                If r Mod 2 = 0 Then narrowBar = Math.Min(narrowBar, runs(r)) Else narrowSpace = Math.Min(narrowSpace, runs(r))
            Next
            ' The wide width is at least one pixel more than narrow, so a ratio near 1 or a
            ' one-pixel module still tells the two apart: m = 1 with ratio 1.2 rounds to 1, and
            ' wide becomes 2.
            Dim wide As Integer = Math.Max(m + 1, CInt(Math.Round(mNarrowToWideRatio * m)))
            ' Math.Round rounds halves to even: m = 3 at 20% gives 0.6, so 1 pixel; m = 5 at 10%
            ' gives 0.5, so 0.
            Dim reduction As Integer = CInt(Math.Round(m * mWhiteBarIncrease / 100))
            Dim x As Integer = 0
            For r As Integer = 0 To runs.Count - 1
                Dim w As Integer
                If twoWidths Then
                    ' A run counts as wide if it is at least 1.5 times the narrow run of its
                    ' colour; with narrow 1, a run of 2 gives 4 ≥ 3, so wide.
                    w = If(runs(r) * 2 < 3 * If(r Mod 2 = 0, narrowBar, narrowSpace), m, wide)
                Else
                    w = runs(r) * m
                End If
                ' Only bars are stored, thinned by the reduction but kept at least one pixel wide;
                ' x still advances by the full width, so the spaces gain what the bars lose. Y and
                ' height stay 0 for the caller to fill.
                If r Mod 2 = 0 Then bars.Add(New Rectangle(x, 0, Math.Max(1, w - reduction), 0))
                x += w
            Next
            ' The width runs from the first bar to the right edge of the last bar, in pixels.
            Return x
        End Function

        Protected Overrides Function LayoutSymbol(ByVal dpi As Single) As SymbolLayout
            Dim s As LinearSymbol = Encode()
            Dim lay As New SymbolLayout()
            ' All horizontal sizes below are whole multiples of this pixel module width m, which
            ' lets the EAN/UPC code map bar positions back to module numbers.
            Dim m As Integer = ModulePixels(dpi)
            Dim barHeight As Integer = Math.Max(1, CmToPixels(mBarHeightCM, dpi))
            ' Only EAN/UPC set both a pattern and Digits; POSTNET sets Digits with no pattern, so
            ' it is not treated as EAN/UPC.
            Dim ean As Boolean = s.Pattern IsNot Nothing And s.Digits IsNot Nothing
            Dim hrFont As Font = PixelFont(Me.Font, dpi)
            ' One line's height, measured on "0", is used for every text row, including the add-on
            ' digits.
            Dim textHeight As Integer = CInt(Math.Ceiling(MeasureText("0", hrFont).Height))
            Dim textGap As Integer = CmToPixels(mTextMarginCM, dpi)
            Dim bearerH As Integer = mBearerBarHorizontal * m
            Dim bearerV As Integer = mBearerBarVertical * m

            ' Bars along x, heights filled in below.
            Dim bars As New List(Of Rectangle)
            Dim x As Integer = 0
            ' With vertical bearer bars, a quiet zone of 10 modules is left between each bearer
            ' and the bars.
            If bearerV > 0 Then x += bearerV + 10 * m
            Dim lead As Integer = 0, trail As Integer = 0
            If ean And mShowText Then
                ' Room for the digit left of the guard bars (EAN-13, UPC-A, UPC-E), and at 641 for
                ' the digit right of them (UPC-A, UPC-E); the text groups below place digits at
                ' module -7 and past the last guard.
                If mSymbologyID <> Symbologies.Ean8 Then lead = 7 * m
                If mSymbologyID = Symbologies.UPCa Or mSymbologyID = Symbologies.UPCe Then trail = 7 * m
            End If
            x += lead
            Dim barsLeft As Integer = x
            Dim mainBars As New List(Of Rectangle)
            If s.Pattern Is Nothing Then
                ' POSTNET: a tall frame bar, five bars a digit (two of them tall), a tall frame bar.
                Dim codes() As String = {"11000", "00011", "00101", "00110", "01001", "01010", "01100", "10001", "10010", "10100"}
                ' One frame bar, then the five-character code for each digit including the check
                ' digit, then the other frame bar; "1" marks a tall bar.
                Dim tall As String = "1" & String.Concat(s.Digits.Select(Function(c) codes(AscW(c) - 48))) & "1"
                Dim tallHeight As Integer = Math.Max(1, CmToPixels(mPostnetHeightTall, dpi))
                Dim shortHeight As Integer = Math.Max(1, CmToPixels(mPostnetHeightShort, dpi))
                Dim spacing As Integer = Math.Max(1, CmToPixels(mPostnetSpacing, dpi))
                For Each c As Char In tall
                    Dim h As Integer = If(c = "1"c, tallHeight, shortHeight)
                    ' The y offset puts every bar's bottom on the same line, so short bars hang
                    ' down from tallHeight.
                    mainBars.Add(New Rectangle(x, tallHeight - h, m, h))
                    x += m + spacing
                Next
                ' The loop adds a space after the last bar too; this takes it back off.
                x -= spacing
                ' The row height becomes the tall bar height, so the bearers and text rows below
                ' fit POSTNET.
                barHeight = tallHeight
            Else
                x += PatternBars(s.Pattern, s.TwoWidths, m, mainBars)
                For i As Integer = 0 To mainBars.Count - 1
                    ' PatternBars laid the bars out from x = 0; they are moved to barsLeft and
                    ' given the bar height here.
                    mainBars(i) = New Rectangle(mainBars(i).X + barsLeft, 0, mainBars(i).Width, barHeight)
                Next
            End If
            Dim barsRight As Integer = x
            x += trail
            Dim addOnBars As New List(Of Rectangle)
            Dim addOnLeft As Integer = 0
            If s.AddOn IsNot Nothing Then
                ' The trail already counts as part of the gap, so the add-on starts
                ' SuppSeparationCM past the main bars or just past the trail, whichever is
                ' further; a 40-pixel separation after a 21-pixel trail adds 19 more.
                addOnLeft = x + Math.Max(0, CmToPixels(mSuppSeparationCM, dpi) - trail)
                x = addOnLeft + PatternBars(s.AddOn, False, m, addOnBars)
            End If
            ' Right quiet zone and vertical bearer, matching the left side.
            If bearerV > 0 Then x += 10 * m + bearerV
            Dim totalWidth As Integer = x

            ' Rows: text on top, bearer, bars, bearer, text at the bottom.
            Dim y As Integer = 0
            Dim showText As Boolean = mShowText And s.Text <> ""
            ' Text on top pushes the bearers and bars down by one text row plus the gap.
            If showText And mShowTextLocation = HRTextPositions.Top Then y += textHeight + textGap
            Dim textTop As Integer = 0
            y += bearerH
            Dim barsTop As Integer = y
            y += barHeight
            If bearerH > 0 Then
                ' The horizontal bearers span the full width, quiet zones included, and sit just
                ' above and below the bar row.
                lay.Bars.Add(New Rectangle(0, barsTop - bearerH, totalWidth, bearerH))
                lay.Bars.Add(New Rectangle(0, y, totalWidth, bearerH))
            End If
            If bearerV > 0 Then
                ' The vertical bearers fill the outer edges for the bar height only, so together
                ' with the horizontal bearers they frame the bars.
                lay.Bars.Add(New Rectangle(0, barsTop, bearerV, barHeight))
                lay.Bars.Add(New Rectangle(totalWidth - bearerV, barsTop, bearerV, barHeight))
            End If
            y += bearerH
            If showText And mShowTextLocation = HRTextPositions.Bottom Then
                textTop = y + textGap
                y = textTop + textHeight
            End If

            ' EAN/UPC: the guard bars (and UPC-A's outer digits) reach down into the text; the
            ' digits stand in groups between them.
            Dim extended As New List(Of Integer())
            ' Each group is {first character in s.Text, character count, from module, to module};
            ' negative modules lie in the lead area left of barsLeft, and modules past the
            ' symbol's end lie in the trail area.
            Dim groups As New List(Of Integer())
            If ean Then
                Select Case mSymbologyID
                    Case Symbologies.Ean13
                        ' The extended ranges are in modules, end excluded: EAN-13's 95 modules
                        ' have guard bars at 0–3, 45–50 and 92–95.
                        extended.AddRange({New Integer() {0, 3}, New Integer() {45, 50}, New Integer() {92, 95}})
                        groups.AddRange({New Integer() {0, 1, -7, -1}, New Integer() {1, 6, 3, 45}, New Integer() {7, 6, 50, 92}})
                    Case Symbologies.Ean8
                        extended.AddRange({New Integer() {0, 3}, New Integer() {31, 36}, New Integer() {64, 67}})
                        groups.AddRange({New Integer() {0, 4, 3, 31}, New Integer() {4, 4, 36, 64}})
                    Case Symbologies.UPCa
                        extended.AddRange({New Integer() {0, 10}, New Integer() {45, 50}, New Integer() {85, 95}})
                        groups.AddRange({New Integer() {0, 1, -7, -1}, New Integer() {1, 5, 10, 45}, New Integer() {6, 5, 50, 85}, New Integer() {11, 1, 96, 102}})
                    Case Else
                        extended.AddRange({New Integer() {0, 3}, New Integer() {45, 51}})
                        groups.AddRange({New Integer() {0, 1, -7, -1}, New Integer() {1, 6, 3, 45}, New Integer() {7, 1, 52, 58}})
                End Select
            End If
            ' Guard bars reach down only when the text is below, by the gap plus half a text row,
            ' into the space between the digit groups.
            Dim extendBy As Integer = If(ean And showText And mShowTextLocation = HRTextPositions.Bottom, textGap + textHeight \ 2, 0)
            For Each r As Rectangle In mainBars
                ' Exact because PatternBars placed module-pattern bars at multiples of m.
                Dim moduleX As Integer = (r.X - barsLeft) \ m
                Dim longer As Boolean = extended.Any(Function(e) moduleX >= e(0) And moduleX < e(1))
                ' barsTop moves each bar into the bar row below any top text and bearer.
                lay.Bars.Add(New Rectangle(r.X, r.Y + barsTop, r.Width, r.Height + If(longer, extendBy, 0)))
            Next

            ' The add-on's digits stand above its bars.
            If addOnBars.Count > 0 Then
                Dim addOnTop As Integer = barsTop
                If mShowText Then
                    ' The add-on digits fill the row above the add-on bars; the width stops before
                    ' the right quiet zone and bearer, which x already includes.
                    lay.Texts.Add(New LayoutText With {.Text = s.AddOnText, .Font = CType(hrFont.Clone(), Font), .Color = mTextFontColor, .Bounds = New RectangleF(addOnLeft, barsTop, x - addOnLeft - If(bearerV > 0, 10 * m + bearerV, 0), textHeight)})
                    ' The add-on bars start below that text but end at the bottom of the main bars
                    ' (734), kept at least one pixel tall.
                    addOnTop += textHeight + textGap
                End If
                For Each r As Rectangle In addOnBars
                    lay.Bars.Add(New Rectangle(r.X + addOnLeft, addOnTop, r.Width, Math.Max(1, barsTop + barHeight - addOnTop)))
                Next
            End If

            If showText Then
                ' Top text sits at 0; bottom text was placed after the bars at 695.
                If mShowTextLocation = HRTextPositions.Top Then textTop = 0
                If ean Then
                    For Each g As Integer() In groups
                        ' Example: EAN-13 group {1, 6, 3, 45} puts digits 2 to 7 between the left
                        ' and centre guards, modules 3 to 45.
                        lay.Texts.Add(New LayoutText With {.Text = s.Text.Substring(g(0), g(1)), .Font = CType(hrFont.Clone(), Font), .Color = mTextFontColor, .Bounds = New RectangleF(barsLeft + g(2) * m, textTop, (g(3) - g(2)) * m, textHeight)})
                    Next
                Else
                    Dim textWidth As Integer = CInt(Math.Ceiling(MeasureText(s.Text, hrFont).Width))
                    ' Text wider than the symbol widens the layout. Example: text 300 wide over
                    ' 240 of bars shifts everything 30 right and makes the width 300.
                    If textWidth > totalWidth Then
                        ' Text wider than the bars: the bars move to the middle.
                        lay.Offset((textWidth - totalWidth) \ 2, 0)
                        totalWidth = textWidth
                    End If
                    lay.Texts.Add(New LayoutText With {.Text = s.Text, .Font = CType(hrFont.Clone(), Font), .Color = mTextFontColor, .Bounds = New RectangleF(0, textTop, totalWidth, textHeight)})
                End If
            End If
            ' Each text got its own clone of the font above, so disposing of this one leaves them
            ' usable.
            hrFont.Dispose()
            lay.Width = totalWidth
            ' y ends below the bottom text when there is one, otherwise below the lower bearer.
            lay.Height = y
            Return lay
        End Function

#End Region

    End Class

End Namespace
