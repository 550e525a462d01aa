Namespace Windows.Forms.Maxicode

    ''' <summary>
    ''' MaxiCode encoder after ISO/IEC 16023: the message in code sets A-E, the primary message of
    ''' modes 2 and 3, the Reed-Solomon error correction over GF(64) and the placement of the 144
    ''' codewords in the 33 rows of 30 hexagonal modules.
    ''' </summary>
    Public NotInheritable Class MaxicodeSymbol
        Public Const Rows As Integer = 33
        Public Const Columns As Integer = 30

        ' Function values shared by the code sets.
        Private Const NS As Integer = 31          ' numeric shift: 9 digits in the next 5 codewords
        Private Const PAD As Integer = 33         ' pad in sets A and B
        Private Const SET_A As Integer = 0, SET_B As Integer = 1, SET_C As Integer = 2, SET_D As Integer = 3, SET_E As Integer = 4

        ''' <summary>value(set, character code), -1 where the set has no such character.</summary>
        Private Shared ReadOnly CharValue(4, 255) As Integer
        ''' <summary>What each grid cell holds: a bit number (6 x codeword + bit, bit 0 the most
        ''' significant), or one of the negative kinds below.</summary>
        Private Shared ReadOnly CellMap(Rows - 1, Columns - 1) As Integer
        Public Const LightFixed As Integer = -1, DarkFixed As Integer = -2, FinderArea As Integer = -3, NoModule As Integer = -4
        Private Shared ReadOnly GfExp(127) As Integer, GfLog(63) As Integer

        Shared Sub New()
            BuildCodeSets()
            BuildCellMap()
            ' GF(64) with the primitive polynomial x^6 + x + 1.
            Dim v As Integer = 1
            For i As Integer = 0 To 126
                GfExp(i) = v
                If i < 63 Then GfLog(v) = i
                v <<= 1
                If v >= 64 Then v = v Xor &H43
            Next
        End Sub

#Region "Code sets"
        Private Shared Sub SetChars(ByVal codeSet As Integer, ByVal firstValue As Integer, ByVal ParamArray codes() As Integer)
            For i As Integer = 0 To codes.Length - 1
                If CharValue(codeSet, codes(i)) < 0 Then CharValue(codeSet, codes(i)) = firstValue + i
            Next
        End Sub
        Private Shared Sub SetText(ByVal codeSet As Integer, ByVal firstValue As Integer, ByVal text As String)
            For i As Integer = 0 To text.Length - 1
                SetChars(codeSet, firstValue + i, AscW(text(i)))
            Next
        End Sub
        Private Shared Sub SetRange(ByVal codeSet As Integer, ByVal firstValue As Integer, ByVal firstCode As Integer, ByVal lastCode As Integer)
            For c As Integer = firstCode To lastCode
                SetChars(codeSet, firstValue + c - firstCode, c)
            Next
        End Sub

        ''' <summary>The five code sets of the standard's character table (values 0-63).</summary>
        Private Shared Sub BuildCodeSets()
            For s As Integer = 0 To 4
                For c As Integer = 0 To 255
                    CharValue(s, c) = -1
                Next
            Next
            ' Set A: CR, A-Z, (27 ECI) FS GS RS (31 NS) space (33 PAD), punctuation and digits,
            ' 59-62 shift B-E, 63 latch B.
            SetChars(SET_A, 0, 13)
            SetRange(SET_A, 1, 65, 90)
            SetChars(SET_A, 28, 28, 29, 30)
            SetChars(SET_A, 32, 32)
            SetText(SET_A, 34, """#$%&'()*+,-./0123456789:")
            ' Set B: ` a-z, (27 ECI) FS GS RS (31 NS) { (33 PAD) } ~ DEL ;<=>?[\]^_ space ,./:@!|
            ' (55 PAD, 56 two shift A, 57 three shift A, 58 PAD), 59 shift A, 60-62 shift C-E, 63 latch A.
            SetRange(SET_B, 0, 96, 122)
            SetChars(SET_B, 28, 28, 29, 30)
            SetChars(SET_B, 32, AscW("{"c))
            SetChars(SET_B, 34, AscW("}"c), AscW("~"c), 127)
            SetText(SET_B, 37, ";<=>?[\]^_ ,./:@!|")
            ' Set C: accented capitals and the rest of Latin-1; 58 latch A, 59 space, 60 lock-in C,
            ' 61-62 shift D-E, 63 latch B.
            SetRange(SET_C, 0, 192, 218)
            SetChars(SET_C, 28, 28, 29, 30)
            SetChars(SET_C, 32, 219, 220, 221, 222, 223, 170, 172, 177, 178, 179, 181, 185, 186, 188, 189, 190)
            SetRange(SET_C, 48, 128, 137)
            SetChars(SET_C, 59, 32)
            ' Set D: accented small letters; 58 latch A, 59 space, 60 shift C, 61 lock-in D, 62 shift E, 63 latch B.
            SetRange(SET_D, 0, 224, 250)
            SetChars(SET_D, 28, 28, 29, 30)
            SetChars(SET_D, 32, 251, 252, 253, 254, 255, 161, 168, 171, 175, 176, 180, 183, 184, 187, 191)
            SetRange(SET_D, 47, 138, 148)
            SetChars(SET_D, 59, 32)
            ' Set E: control characters; (28, 29 PAD) 30 ESC (31 NS) 32-34 FS GS RS; 58 latch A,
            ' 59 space, 60-61 shift C-D, 62 lock-in E, 63 latch B.
            SetRange(SET_E, 0, 0, 26)
            SetChars(SET_E, 30, 27)
            SetChars(SET_E, 32, 28, 29, 30, 31, 159, 160, 162, 163, 164, 165, 166, 167, 169, 173, 174, 182)
            SetRange(SET_E, 48, 149, 158)
            SetChars(SET_E, 59, 32)
        End Sub

        Private Shared Function Value(ByVal codeSet As Integer, ByVal code As Integer) As Integer
            If code < 0 Or code > 255 Then Return -1
            Return CharValue(codeSet, code)
        End Function

        Private Shared Function IsDigit(ByVal text As String, ByVal i As Integer) As Boolean
            Return i < text.Length AndAlso text(i) >= "0"c AndAlso text(i) <= "9"c
        End Function

        ''' <summary>
        ''' The message in codewords. It starts in set A. Characters of the other one of A/B are
        ''' shifted (B's 2 and 3 shift A for short runs) or latched; sets C-E are shifted, or locked
        ''' in for 4 or more characters; 9 digits in a row go in a numeric shift.
        ''' </summary>
        Public Shared Function EncodeMessage(ByVal text As String) As List(Of Integer)
            Return EncodeMessage(text, SET_A)
        End Function
        ''' <param name="cur">Returns the set the message ends in.</param>
        Private Shared Function EncodeMessage(ByVal text As String, ByRef cur As Integer) As List(Of Integer)
            Dim cw As New List(Of Integer), i As Integer = 0
            cur = SET_A
            Do While i < text.Length
                Dim digits As Integer = 0
                Do While digits < 9 AndAlso IsDigit(text, i + digits)
                    digits += 1
                Loop
                If digits = 9 Then
                    ' NS, then the 9 digits as one 30-bit number, most significant codeword first.
                    Dim n As Long = CLng(text.Substring(i, 9))
                    cw.Add(NS)
                    For k As Integer = 4 To 0 Step -1
                        cw.Add(CInt((n >> (6 * k)) And 63))
                    Next
                    i += 9
                    Continue Do
                End If
                Dim code As Integer = AscW(text(i))
                If Value(cur, code) >= 0 Then
                    cw.Add(Value(cur, code))
                    i += 1
                    Continue Do
                End If
                Dim inA As Boolean = Value(SET_A, code) >= 0, inB As Boolean = Value(SET_B, code) >= 0
                If inA Or inB Then
                    Dim target As Integer = IIf(inA, SET_A, SET_B)
                    If cur >= SET_C Then
                        cw.Add(IIf(target = SET_A, 58, 63))      ' latch out of a locked set C-E
                        cur = target
                    ElseIf target = SET_B Then
                        If i + 1 < text.Length AndAlso Value(SET_A, AscW(text(i + 1))) < 0 AndAlso Value(SET_B, AscW(text(i + 1))) >= 0 Then
                            cw.Add(63)                           ' latch B
                            cur = SET_B
                        Else
                            cw.Add(59)                           ' shift B
                        End If
                    Else
                        ' In set B: count the characters ahead that only set A has.
                        Dim run As Integer = 0
                        Do While i + run < text.Length AndAlso Value(SET_A, AscW(text(i + run))) >= 0 AndAlso Value(SET_B, AscW(text(i + run))) < 0
                            run += 1
                        Loop
                        If run >= 4 Then
                            cw.Add(63)                           ' latch A
                            cur = SET_A
                        ElseIf run >= 2 Then
                            cw.Add(54 + run)                     ' 56 = two shift A, 57 = three shift A
                            For k As Integer = 1 To run
                                cw.Add(Value(SET_A, AscW(text(i))))
                                i += 1
                            Next
                            Continue Do
                        Else
                            cw.Add(59)                           ' shift A
                        End If
                    End If
                    cw.Add(Value(target, code))
                    i += 1
                    Continue Do
                End If
                Dim ext As Integer = -1
                For s As Integer = SET_C To SET_E
                    If Value(s, code) >= 0 Then ext = s
                Next
                If ext < 0 Then Throw New ArgumentException("MaxiCode cannot encode the character '" & text(i) & "' (U+" & Hex(code).PadLeft(4, "0"c) & ").")
                Dim extRun As Integer = 0
                Do While i + extRun < text.Length AndAlso Value(ext, AscW(text(i + extRun))) >= 0
                    extRun += 1
                Loop
                ' Shift C/D/E is 60/61/62 in every other set; the same value once more locks in.
                cw.Add(60 + ext - SET_C)
                If extRun >= 4 Then
                    cw.Add(60 + ext - SET_C)
                    cur = ext
                End If
                cw.Add(Value(ext, code))
                i += 1
            Loop
            ' Padding must be read in set A or B (set E has its own pad).
            If cur = SET_C Or cur = SET_D Then
                cw.Add(58)
                cur = SET_A
            End If
            Return cw
        End Function
#End Region

#Region "Codewords"
        ''' <summary>
        ''' All 144 codewords of one symbol in symbol order: the 10 primary data and 10 primary
        ''' error correction codewords, then the secondary data and error correction interleaved
        ''' (even and odd positions each form their own Reed-Solomon block).
        ''' </summary>
        Public Shared Function Encode(ByVal mode As Integer, ByVal postalCode As String, ByVal countryCode As String, ByVal serviceClass As String, ByVal message As String, ByVal numberOfSymbols As Integer, ByVal position As Integer) As Integer()
            If mode < 2 Or mode > 6 Then Throw New ArgumentException("MaxiCode mode must be 2 to 6.")
            Dim msg As New List(Of Integer)
            If numberOfSymbols > 1 Then
                ' Structured append: PAD, then position-1 in the high 3 bits and count-1 in the low 3.
                If numberOfSymbols > 8 Or position < 1 Or position > numberOfSymbols Then Throw New ArgumentException("MaxiCode structured append takes up to 8 symbols, and a position from 1 to their number.")
                msg.Add(PAD)
                msg.Add(((position - 1) << 3) Or (numberOfSymbols - 1))
            End If
            Dim endSet As Integer
            msg.AddRange(EncodeMessage(message, endSet))
            Dim secondaryData As Integer = IIf(mode = 5, 68, 84)
            Dim primary(9) As Integer, all As New List(Of Integer)
            If mode = 2 Or mode = 3 Then
                Dim bits As Long = StructuredCarrierBits(mode, postalCode, countryCode, serviceClass)
                For k As Integer = 0 To 9
                    primary(k) = CInt((bits >> (6 * k)) And 63)
                Next
                all.AddRange(primary)
            Else
                all.Add(mode)
                secondaryData += 9
            End If
            If msg.Count > secondaryData Then Throw New ArgumentException("The data is too long for a MaxiCode symbol in mode " & mode & ".")
            Dim padValue As Integer = IIf(endSet = SET_E, 28, PAD)
            Do While msg.Count < secondaryData
                msg.Add(padValue)
            Loop
            all.AddRange(msg)
            ' all = 10 primary data codewords followed by the secondary data codewords.
            Dim result(143) As Integer
            Dim primaryData As Integer() = all.GetRange(0, 10).ToArray()
            primaryData.CopyTo(result, 0)
            ReedSolomon(primaryData, 10).CopyTo(result, 10)
            Dim sec As Integer() = all.GetRange(10, all.Count - 10).ToArray()
            Dim ecEach As Integer = IIf(mode = 5, 28, 20)
            For parity As Integer = 0 To 1
                Dim half As New List(Of Integer)
                For k As Integer = parity To sec.Length - 1 Step 2
                    half.Add(sec(k))
                Next
                Dim ec As Integer() = ReedSolomon(half.ToArray(), ecEach)
                For k As Integer = 0 To half.Count - 1
                    result(20 + 2 * k + parity) = half(k)
                Next
                For k As Integer = 0 To ecEach - 1
                    result(20 + sec.Length + 2 * k + parity) = ec(k)
                Next
            Next
            Return result
        End Function

        ''' <summary>
        ''' The 60 bits of a structured carrier message, codeword 1 in the low 6 bits: mode (4 bits),
        ''' postal code (30 bits: mode 2 the number, mode 3 six set-A characters, first one highest),
        ''' mode 2's postal code length (6 bits), country code (10 bits), service class (10 bits).
        ''' </summary>
        Private Shared Function StructuredCarrierBits(ByVal mode As Integer, ByVal postalCode As String, ByVal countryCode As String, ByVal serviceClass As String) As Long
            Dim postal As Long
            If mode = 2 Then
                If postalCode.Length > 9 OrElse Not postalCode.All(Function(c) Char.IsDigit(c)) Then Throw New ArgumentException("MaxiCode mode 2 needs a numeric postal code of up to 9 digits.")
                postal = If(postalCode = "", 0L, CLng(postalCode)) Or (CLng(postalCode.Length) << 30)
            Else
                If postalCode.Length > 6 Then Throw New ArgumentException("MaxiCode mode 3 takes a postal code of up to 6 characters.")
                Dim padded As String = postalCode.PadRight(6)
                For k As Integer = 0 To 5
                    Dim v As Integer = Value(SET_A, AscW(padded(k)))
                    If v < 0 Then Throw New ArgumentException("MaxiCode mode 3 cannot encode '" & padded(k) & "' in the postal code.")
                    postal = (postal << 6) Or v
                Next
            End If
            Return mode Or (postal << 4) Or (ThreeDigits(countryCode, "country code") << 40) Or (ThreeDigits(serviceClass, "service class") << 50)
        End Function

        Private Shared Function ThreeDigits(ByVal text As String, ByVal what As String) As Long
            If text = "" Then Return 0
            If text.Length > 3 OrElse Not text.All(Function(c) Char.IsDigit(c)) Then Throw New ArgumentException("The MaxiCode " & what & " must be a number of up to 3 digits.")
            Return CLng(text)
        End Function

        ''' <summary>Error correction codewords: the remainder of data(x)·x^n divided by
        ''' (x - 2^1)(x - 2^2)...(x - 2^n) over GF(64).</summary>
        Public Shared Function ReedSolomon(ByVal data As Integer(), ByVal n As Integer) As Integer()
            Dim gen(n) As Integer
            gen(0) = 1
            For r As Integer = 1 To n
                ' gen = gen * (x + 2^r); gen(0) is the coefficient of the highest power.
                For j As Integer = r To 1 Step -1
                    gen(j) = gen(j) Xor GfMul(gen(j - 1), GfExp(r))
                Next
            Next
            Dim ec(n - 1) As Integer
            For Each d As Integer In data
                Dim fb As Integer = d Xor ec(0)
                For j As Integer = 0 To n - 2
                    ec(j) = ec(j + 1) Xor GfMul(fb, gen(j + 1))
                Next
                ec(n - 1) = GfMul(fb, gen(n))
            Next
            Return ec
        End Function

        Private Shared Function GfMul(ByVal a As Integer, ByVal b As Integer) As Integer
            If a = 0 Or b = 0 Then Return 0
            Return GfExp(GfLog(a) + GfLog(b))
        End Function
#End Region

#Region "Grid"
        ' The primary message area around the finder, rows 9-23 and columns 6-21, as the standard's
        ' figure lays it out: bit numbers (6 x codeword + bit, bit 0 most significant) of codewords
        ' 1-20, "B"/"W" dark/light orientation modules, "." the finder area, "s" secondary cells.
        Private Shared ReadOnly PrimaryArea() As String = {
            "s s 79 78 B B 13 12 37 36 2 W 44 43 109 108",
            "s s 81 80 40 B 15 14 39 38 3 W W 45 111 110",
            "s s 83 82 41 . . . . . 5 4 47 46 113 112",
            "103 102 55 54 16 . . . . . . . 20 19 85 84",
            "105 104 57 56 . . . . . . . . 22 21 87 86",
            "107 106 59 58 . . . . . . . . . 23 89 88",
            "48 B 30 . . . . . . . . . . 0 53 52",
            "49 W B . . . . . . . . . . . B W",
            "51 50 31 . . . . . . . . . . 1 B 42",
            "97 96 61 60 . . . . . . . . . 26 91 90",
            "99 98 63 62 . . . . . . . . 28 27 93 92",
            "101 100 65 64 17 . . . . . . . 18 29 95 94",
            "s s 73 72 32 . . . . . . 10 67 66 115 114",
            "s s 75 74 B W 7 6 35 34 11 B 69 68 117 116",
            "s s 77 76 B 33 9 8 25 24 W B 71 70 119 118"}

        ''' <summary>
        ''' Lays out the cells: the primary area above; the secondary codewords 21-136 in bands of
        ''' three rows, each codeword a block two modules wide (bits b a / d c / f e from the top),
        ''' bands running left to right and right to left in turn; codewords 137-144 bit by bit down
        ''' the two right-hand columns; the two top-right modules dark.
        ''' </summary>
        Private Shared Sub BuildCellMap()
            For r As Integer = 0 To Rows - 1
                For c As Integer = 0 To Columns - 1
                    CellMap(r, c) = Integer.MinValue
                Next
                If r Mod 2 = 1 Then CellMap(r, Columns - 1) = NoModule
            Next
            For r As Integer = 0 To PrimaryArea.Length - 1
                Dim cells As String() = PrimaryArea(r).Split(" "c)
                For c As Integer = 0 To cells.Length - 1
                    Select Case cells(c)
                        Case "s"
                        Case "B" : CellMap(9 + r, 6 + c) = DarkFixed
                        Case "W" : CellMap(9 + r, 6 + c) = LightFixed
                        Case "." : CellMap(9 + r, 6 + c) = FinderArea
                        Case Else : CellMap(9 + r, 6 + c) = CInt(cells(c))
                    End Select
                Next
            Next
            CellMap(0, 28) = DarkFixed
            CellMap(0, 29) = DarkFixed
            Dim codeword As Integer = 20
            For band As Integer = 0 To 10
                For b As Integer = 0 To 13
                    Dim col As Integer = 2 * IIf(band Mod 2 = 0, b, 13 - b)
                    If CellMap(3 * band, col) <> Integer.MinValue Then Continue For
                    For k As Integer = 0 To 2
                        CellMap(3 * band + k, col) = 6 * codeword + 2 * k + 1
                        CellMap(3 * band + k, col + 1) = 6 * codeword + 2 * k
                    Next
                    codeword += 1
                Next
            Next
            Dim bit As Integer = 6 * codeword
            For r As Integer = 1 To Rows - 1
                If r Mod 2 = 0 Then
                    CellMap(r, 29) = bit
                    bit += 1
                End If
                CellMap(r, 28) = bit
                bit += 1
            Next
        End Sub

        ''' <summary>What the cell at (row, column) holds (see CellMap).</summary>
        Public Shared Function Cell(ByVal row As Integer, ByVal column As Integer) As Integer
            Return CellMap(row, column)
        End Function

        ''' <summary>The dark modules of the symbol, 33 rows of 30 (odd rows are offset half a module
        ''' to the right and have no 30th module; the finder area is left light).</summary>
        Public Shared Function Grid(ByVal codewords As Integer()) As Boolean(,)
            Dim dark(Rows - 1, Columns - 1) As Boolean
            For r As Integer = 0 To Rows - 1
                For c As Integer = 0 To Columns - 1
                    Dim cellValue As Integer = CellMap(r, c)
                    If cellValue >= 0 Then
                        dark(r, c) = ((codewords(cellValue \ 6) >> (5 - cellValue Mod 6)) And 1) = 1
                    Else
                        dark(r, c) = cellValue = DarkFixed
                    End If
                Next
            Next
            Return dark
        End Function
#End Region
    End Class
End Namespace
