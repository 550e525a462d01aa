Option Strict On

Namespace Windows.Forms.Databar_Barcode

    ''' <summary>One row of a GS1 DataBar symbol: its modules left to right (True = dark) and its height in X dimensions.</summary>
    Public Class DatabarRow
        Public Modules As Boolean()
        Public HeightX As Single
        ''' <summary>A separator row of a stacked symbol: it keeps its height when the bar height is set by the user.</summary>
        Public IsSeparator As Boolean
    End Class

    ''' <summary>An encoded GS1 DataBar symbol: its rows from top to bottom and its human-readable text.</summary>
    Public Class DatabarSymbol
        Public ReadOnly Rows As New List(Of DatabarRow)
        ''' <summary>The data with the application identifiers in brackets, e.g. "(01)00012345678905".</summary>
        Public TextWithAI As String = ""
        ''' <summary>The same data without the application identifiers.</summary>
        Public TextWithoutAI As String = ""
    End Class

    ''' <summary>
    ''' GS1 DataBar encoders written from the symbology rules of ISO/IEC 24724: Omnidirectional,
    ''' Truncated, Stacked, Stacked Omnidirectional, Limited, Expanded and Expanded Stacked. No
    ''' linkage flag is ever set: the composite (2-D) component is not encoded (see DatabarComposite.vb).
    ''' </summary>
    Public NotInheritable Class DatabarEncoder

        Private Sub New()
        End Sub

#Region " Shared rules "

        Private Shared Function Combins(ByVal n As Integer, ByVal r As Integer) As Integer
            If r < 0 Or n < 0 Or r > n Then Return 0
            Dim minDenom, maxDenom As Integer
            If n - r > r Then
                minDenom = r : maxDenom = n - r
            Else
                minDenom = n - r : maxDenom = r
            End If
            Dim v As Long = 1
            Dim j As Integer = 1
            For i As Integer = n To maxDenom + 1 Step -1
                v *= i
                If j <= minDenom Then
                    v \= j
                    j += 1
                End If
            Next
            While j <= minDenom
                v \= j
                j += 1
            End While
            Return CInt(v)
        End Function

        ''' <summary>
        ''' The widths of the elements of one parity of a character (the standard's getRSSwidths):
        ''' the val-th combination of "elements" widths adding up to n modules, none wider than
        ''' maxWidth and, unless noNarrow, at least one of them one module wide.
        ''' </summary>
        Friend Shared Function GetWidths(ByVal val As Integer, ByVal n As Integer, ByVal elements As Integer, ByVal maxWidth As Integer, ByVal noNarrow As Boolean) As Integer()
            Dim widths(elements - 1) As Integer
            Dim narrowMask As Integer = 0
            For bar As Integer = 0 To elements - 2
                Dim elmWidth As Integer = 1
                Dim subVal As Integer
                narrowMask = narrowMask Or (1 << bar)
                Do
                    ' combinations with this element elmWidth wide
                    subVal = Combins(n - elmWidth - 1, elements - bar - 2)
                    ' less those with no narrow element left
                    If Not noNarrow AndAlso narrowMask = 0 AndAlso n - elmWidth - (elements - bar - 1) >= elements - bar - 1 Then
                        subVal -= Combins(n - elmWidth - (elements - bar), elements - bar - 2)
                    End If
                    ' less those with an element wider than maxWidth
                    If elements - bar - 1 > 1 Then
                        Dim lessVal As Integer = 0
                        For mxwElement As Integer = n - elmWidth - (elements - bar - 2) To maxWidth + 1 Step -1
                            lessVal += Combins(n - elmWidth - mxwElement - 1, elements - bar - 3)
                        Next
                        subVal -= lessVal * (elements - 1 - bar)
                    ElseIf n - elmWidth > maxWidth Then
                        subVal -= 1
                    End If
                    val -= subVal
                    If val < 0 Then Exit Do
                    elmWidth += 1
                    narrowMask = narrowMask And Not (1 << bar)
                Loop
                val += subVal
                n -= elmWidth
                widths(bar) = elmWidth
            Next
            widths(elements - 1) = n
            Return widths
        End Function

        ''' <summary>Interleaves the odd and the even element widths of a character: odd(0), even(0), odd(1)...</summary>
        Private Shared Function Interleave(ByVal odd() As Integer, ByVal even() As Integer) As Integer()
            Dim w(odd.Length * 2 - 1) As Integer
            For i As Integer = 0 To odd.Length - 1
                w(2 * i) = odd(i)
                w(2 * i + 1) = even(i)
            Next
            Return w
        End Function

        ''' <summary>3 to the power p, modulo m: the checksum weights of the DataBar symbologies.</summary>
        Private Shared Function Weight(ByVal p As Integer, ByVal m As Integer) As Integer
            Dim v As Integer = 1
            For i As Integer = 1 To p
                v = (v * 3) Mod m
            Next
            Return v
        End Function

        ''' <summary>Modules from element widths, alternating from a light (or dark) first element.</summary>
        Private Shared Function ToModules(ByVal widths As IEnumerable(Of Integer), ByVal darkFirst As Boolean) As Boolean()
            Dim m As New List(Of Boolean)
            Dim dark As Boolean = darkFirst
            For Each w As Integer In widths
                For i As Integer = 1 To w
                    m.Add(dark)
                Next
                dark = Not dark
            Next
            Return m.ToArray()
        End Function

        Private Shared Function Reversed(ByVal w() As Integer) As Integer()
            Dim r() As Integer = CType(w.Clone(), Integer())
            Array.Reverse(r)
            Return r
        End Function

        Private Shared Sub AddRow(ByVal s As DatabarSymbol, ByVal modules() As Boolean, ByVal heightX As Single, Optional ByVal separator As Boolean = False)
            s.Rows.Add(New DatabarRow With {.Modules = modules, .HeightX = heightX, .IsSeparator = separator})
        End Sub

        ''' <summary>The GS1 mod-10 check digit of a string of digits (weights 3, 1, 3... from the right).</summary>
        Public Shared Function CheckDigit(ByVal digits As String) As Integer
            Dim sum As Integer = 0
            For i As Integer = 0 To digits.Length - 1
                Dim d As Integer = AscW(digits(digits.Length - 1 - i)) - 48
                sum += If(i Mod 2 = 0, 3 * d, d)
            Next
            Return (10 - sum Mod 10) Mod 10
        End Function

        ''' <summary>
        ''' The 13 digits of a GTIN-14 without its check digit, from up to 14 digits with an optional
        ''' "(01)" in front. A 14th digit must be the right check digit.
        ''' </summary>
        Friend Shared Function Gtin13(ByVal data As String) As String
            Dim d As String = data.Trim()
            If d.StartsWith("(01)") Then d = d.Substring(4)
            If d.Length = 0 Or d.Length > 14 Or Not d.All(AddressOf Char.IsDigit) Then Throw New ArgumentException("GS1 DataBar takes a GTIN of up to 14 digits.")
            If d.Length = 14 Then
                If CheckDigit(d.Substring(0, 13)) <> AscW(d(13)) - 48 Then Throw New ArgumentException("The GTIN check digit of " & d & " is wrong.")
                Return d.Substring(0, 13)
            End If
            Return d.PadLeft(13, "0"c)
        End Function

        Private Shared Sub SetGtinText(ByVal s As DatabarSymbol, ByVal gtin13 As String)
            s.TextWithoutAI = gtin13 & CStr(CheckDigit(gtin13))
            s.TextWithAI = "(01)" & s.TextWithoutAI
        End Sub

#End Region

        ''' <summary>Encodes data in one of the DataBar symbologies; expandedSegments is the number of segments per row of Expanded Stacked.</summary>
        Public Shared Function Encode(ByVal symbology As Databar.Symbologies, ByVal data As String, Optional ByVal expandedSegments As Integer = 4) As DatabarSymbol
            Select Case symbology
                Case Databar.Symbologies.DatabarOmnidirectional, Databar.Symbologies.DatabarTruncated, Databar.Symbologies.DatabarStacked, Databar.Symbologies.DatabarStackedOmnidirectional
                    Return EncodeOmni(symbology, data)
                Case Databar.Symbologies.DatabarLimited
                    Return EncodeLimited(data)
                Case Databar.Symbologies.DatabarExpanded
                    Return EncodeExpanded(data, 0)
                Case Databar.Symbologies.DatabarExpandedStacked
                    Return EncodeExpanded(data, expandedSegments)
            End Select
            Throw New ArgumentException(symbology.ToString() & " is not a GS1 DataBar symbology.")
        End Function

#Region " Omnidirectional, Truncated, Stacked, Stacked Omnidirectional "

        ' Outside characters (1 and 3, 16 modules) and inside characters (2 and 4, 15 modules), by group.
        Private Shared ReadOnly OutsideGSum() As Integer = {0, 161, 961, 2015, 2715}
        Private Shared ReadOnly OutsideOddModules() As Integer = {12, 10, 8, 6, 4}
        Private Shared ReadOnly OutsideOddWidest() As Integer = {8, 6, 4, 3, 1}
        Private Shared ReadOnly OutsideEvenTotal() As Integer = {1, 10, 34, 70, 126}
        Private Shared ReadOnly InsideGSum() As Integer = {0, 336, 1036, 1516}
        Private Shared ReadOnly InsideOddModules() As Integer = {5, 7, 9, 11}
        Private Shared ReadOnly InsideOddWidest() As Integer = {2, 4, 6, 8}
        Private Shared ReadOnly InsideOddTotal() As Integer = {4, 20, 48, 81}

        Private Shared ReadOnly OmniFinders()() As Integer = {
            New Integer() {3, 8, 2, 1, 1}, New Integer() {3, 5, 5, 1, 1}, New Integer() {3, 3, 7, 1, 1},
            New Integer() {3, 1, 9, 1, 1}, New Integer() {2, 7, 4, 1, 1}, New Integer() {2, 5, 6, 1, 1},
            New Integer() {2, 3, 8, 1, 1}, New Integer() {1, 5, 7, 1, 1}, New Integer() {1, 3, 9, 1, 1}}

        Private Shared Function OmniCharacter(ByVal value As Integer, ByVal outside As Boolean) As Integer()
            If outside Then
                Dim g As Integer = 4
                While OutsideGSum(g) > value
                    g -= 1
                End While
                Dim v As Integer = value - OutsideGSum(g)
                Dim odd() As Integer = GetWidths(v \ OutsideEvenTotal(g), OutsideOddModules(g), 4, OutsideOddWidest(g), True)
                Dim even() As Integer = GetWidths(v Mod OutsideEvenTotal(g), 16 - OutsideOddModules(g), 4, 9 - OutsideOddWidest(g), False)
                Return Interleave(odd, even)
            Else
                Dim g As Integer = 3
                While InsideGSum(g) > value
                    g -= 1
                End While
                Dim v As Integer = value - InsideGSum(g)
                Dim odd() As Integer = GetWidths(v Mod InsideOddTotal(g), InsideOddModules(g), 4, InsideOddWidest(g), False)
                Dim even() As Integer = GetWidths(v \ InsideOddTotal(g), 15 - InsideOddModules(g), 4, 9 - InsideOddWidest(g), True)
                Return Interleave(odd, even)
            End If
        End Function

        ''' <summary>The 46 element widths of a DataBar Omnidirectional symbol for a 13-digit GTIN, light first.</summary>
        Friend Shared Function OmniWidths(ByVal gtin13 As String) As Integer()
            Dim value As Long = Long.Parse(gtin13)
            Dim left As Long = value \ 4537077
            Dim right As Long = value Mod 4537077
            ' characters 1 and 3 are outside characters, 2 and 4 inside ones
            Dim chars()() As Integer = {
                OmniCharacter(CInt(left \ 1597), True), OmniCharacter(CInt(left Mod 1597), False),
                OmniCharacter(CInt(right \ 1597), True), OmniCharacter(CInt(right Mod 1597), False)}
            Dim checksum As Integer = 0
            For c As Integer = 0 To 3
                For j As Integer = 0 To 7
                    checksum += chars(c)(j) * Weight(8 * c + j, 79)
                Next
            Next
            checksum = checksum Mod 79
            ' the finder pairs (0, 8) and (8, 0) are not used
            If checksum >= 8 Then checksum += 1
            If checksum >= 72 Then checksum += 1
            Dim w As New List(Of Integer) From {1, 1}
            w.AddRange(chars(0))
            w.AddRange(OmniFinders(checksum \ 9))
            w.AddRange(Reversed(chars(1)))
            w.AddRange(chars(3))
            w.AddRange(Reversed(OmniFinders(checksum Mod 9)))
            w.AddRange(Reversed(chars(2)))
            w.AddRange({1, 1})
            Return w.ToArray()
        End Function

        Private Shared Function EncodeOmni(ByVal symbology As Databar.Symbologies, ByVal data As String) As DatabarSymbol
            Dim gtin As String = Gtin13(data)
            Dim s As New DatabarSymbol()
            SetGtinText(s, gtin)
            Dim w() As Integer = OmniWidths(gtin)
            Select Case symbology
                Case Databar.Symbologies.DatabarOmnidirectional
                    AddRow(s, ToModules(w, False), 33)
                Case Databar.Symbologies.DatabarTruncated
                    AddRow(s, ToModules(w, False), 13)
                Case Else
                    ' Two rows of 50 modules: the left half with a guard added at its right, the
                    ' right half with a guard added at its left.
                    Dim topW As New List(Of Integer)(w.Take(23))
                    topW.AddRange({1, 1})
                    Dim bottomW As New List(Of Integer) From {1, 1}
                    bottomW.AddRange(w.Skip(23))
                    Dim top() As Boolean = ToModules(topW, False)
                    Dim bottom() As Boolean = ToModules(bottomW, True)
                    If symbology = Databar.Symbologies.DatabarStacked Then
                        AddRow(s, top, 5)
                        AddRow(s, StackedSeparator(top, bottom), 1, True)
                        AddRow(s, bottom, 7)
                    Else
                        AddRow(s, top, 33)
                        AddRow(s, ComplementSeparator(top, 18, 33), 1, True)
                        AddRow(s, CheckerSeparator(50), 1, True)
                        Dim bottomSeparator() As Boolean = ComplementSeparator(bottom, 17, 32)
                        If w(33) = 9 And w(34) = 1 And w(35) = 3 Then
                            ' over finder value 3 the single dark module moves one module right,
                            ' over the start of the finder's three-module bar
                            bottomSeparator(28) = False
                            bottomSeparator(29) = True
                        End If
                        AddRow(s, bottomSeparator, 1, True)
                        AddRow(s, bottom, 33)
                    End If
            End Select
            Return s
        End Function

        ''' <summary>
        ''' The separator of DataBar Stacked: dark where the modules above and below are both light,
        ''' light where both are dark, and otherwise the opposite of the separator module to its left;
        ''' then the four modules at each end are made light.
        ''' </summary>
        Private Shared Function StackedSeparator(ByVal above() As Boolean, ByVal below() As Boolean) As Boolean()
            Dim sep(above.Length - 1) As Boolean
            For i As Integer = 1 To above.Length - 1
                If above(i) = below(i) Then
                    sep(i) = Not above(i)
                Else
                    sep(i) = Not sep(i - 1)
                End If
            Next
            For i As Integer = 0 To 3
                sep(i) = False
                sep(sep.Length - 1 - i) = False
            Next
            Return sep
        End Function

        ''' <summary>
        ''' A separator row next to a row of bars: the complement of that row, four light modules at
        ''' each end, and, over the finder pattern (modules finderStart to finderEnd), light and dark
        ''' alternating where the row is light.
        ''' </summary>
        Private Shared Function ComplementSeparator(ByVal row() As Boolean, ByVal finderStart As Integer, ByVal finderEnd As Integer) As Boolean()
            Dim sep(row.Length - 1) As Boolean
            For i As Integer = 4 To row.Length - 5
                sep(i) = Not row(i)
            Next
            For i As Integer = finderStart To finderEnd - 1
                If Not row(i) And sep(i - 1) Then sep(i) = False
            Next
            Return sep
        End Function

        ''' <summary>The middle separator row: light and dark modules alternating, four light modules at each end.</summary>
        Private Shared Function CheckerSeparator(ByVal length As Integer) As Boolean()
            Dim sep(length - 1) As Boolean
            For i As Integer = 5 To length - 5 Step 2
                sep(i) = True
            Next
            Return sep
        End Function

#End Region

#Region " Limited "

        Private Shared ReadOnly LimitedGSum() As Integer = {0, 183064, 820064, 1000776, 1491021, 1979845, 1996939}
        Private Shared ReadOnly LimitedOddModules() As Integer = {17, 13, 9, 15, 11, 19, 7}
        Private Shared ReadOnly LimitedOddWidest() As Integer = {6, 5, 3, 5, 4, 8, 1}
        Private Shared ReadOnly LimitedEvenTotal() As Integer = {28, 728, 6454, 203, 2408, 1, 16632}

        Private Shared Function LimitedCharacter(ByVal value As Integer) As Integer()
            Dim g As Integer = 6
            While LimitedGSum(g) > value
                g -= 1
            End While
            Dim v As Integer = value - LimitedGSum(g)
            Dim odd() As Integer = GetWidths(v \ LimitedEvenTotal(g), LimitedOddModules(g), 7, LimitedOddWidest(g), True)
            Dim even() As Integer = GetWidths(v Mod LimitedEvenTotal(g), 26 - LimitedOddModules(g), 7, 9 - LimitedOddWidest(g), False)
            Return Interleave(odd, even)
        End Function

        ''' <summary>
        ''' The 89 check characters of DataBar Limited (14 element widths, 18 modules), one per
        ''' checksum value 0 to 88, as in the standard's table.
        ''' </summary>
        Private Shared ReadOnly LimitedCheckCharacters() As String = {
            "11111111113311", "11111111123211", "11111111133111", "11111112113211", "11111112123111", "11111113113111",
            "11111211113211", "11111211123111", "11111212113111", "11111311113111", "11121111113211", "11121111123111",
            "11121112113111", "11121211113111", "11131111113111", "12111111113211", "12111111123111", "12111112113111",
            "12111211113111", "12121111113111", "13111111113111", "11111111212311", "11111111222211", "11111111232111",
            "11111112212211", "11111112222111", "11111113212111", "11111211212211", "11111211222111", "11111212212111",
            "11111311212111", "11121111212211", "11121111222111", "11121112212111", "11121211212111", "11131111212111",
            "12111111212211", "12111111222111", "12111112212111", "12111211212111", "12121111212111", "13111111212111",
            "11111111311311", "11111111321211", "11111112311211", "11121111311211", "12111111311211", "11111121112311",
            "11111121122211", "11111121132111", "11111122112211", "11121121112211", "11121121122111", "11121122112111",
            "11121221112111", "11131121112111", "12111121112211", "12111121122111", "12121121112111", "11112111112311",
            "11112111122211", "11112111132111", "11112112112211", "11112112122111", "11112211112211", "12112111112211",
            "12112111122111", "12112112112111", "12112211112111", "12122111112111", "13112111112111", "11211111112311",
            "11211111122211", "11211111132111", "11211112112211", "11211112122111", "11211113112111", "11211211112211",
            "11211211122111", "11221111112211", "21111111122211", "21111111132111", "21111112112211", "21111112122111",
            "21111113112111", "21111211122111", "21111212112111", "21121111122111", "21111111221211"}

        ''' <summary>The 46 element widths of a DataBar Limited symbol for a 13-digit GTIN (first digit 0 or 1), light first.</summary>
        Friend Shared Function LimitedWidths(ByVal gtin13 As String) As Integer()
            Dim value As Long = Long.Parse(gtin13)
            Dim left() As Integer = LimitedCharacter(CInt(value \ 2013571))
            Dim right() As Integer = LimitedCharacter(CInt(value Mod 2013571))
            Dim checksum As Integer = 0
            For j As Integer = 0 To 13
                checksum += left(j) * Weight(j, 89) + right(j) * Weight(14 + j, 89)
            Next
            Dim w As New List(Of Integer) From {1, 1}
            w.AddRange(left)
            w.AddRange(LimitedCheckCharacters(checksum Mod 89).Select(Function(c) AscW(c) - 48))
            w.AddRange(right)
            w.AddRange({1, 1})
            Return w.ToArray()
        End Function

        Private Shared Function EncodeLimited(ByVal data As String) As DatabarSymbol
            Dim gtin As String = Gtin13(data)
            If gtin(0) > "1"c Then Throw New ArgumentException("GS1 DataBar Limited takes GTINs starting with 0 or 1 only.")
            Dim s As New DatabarSymbol()
            SetGtinText(s, gtin)
            Dim w As New List(Of Integer)(LimitedWidths(gtin))
            ' five light modules follow the right guard
            w.Add(5)
            AddRow(s, ToModules(w, False), 10)
            Return s
        End Function

#End Region

#Region " Expanded, Expanded Stacked "

        Private Shared ReadOnly ExpandedGSum() As Integer = {0, 348, 1388, 2948, 3988}
        Private Shared ReadOnly ExpandedOddModules() As Integer = {12, 10, 8, 6, 4}
        Private Shared ReadOnly ExpandedOddWidest() As Integer = {7, 5, 4, 3, 1}
        Private Shared ReadOnly ExpandedEvenTotal() As Integer = {4, 20, 52, 104, 204}

        ''' <summary>Finder patterns A to F.</summary>
        Private Shared ReadOnly ExpandedFinders()() As Integer = {
            New Integer() {1, 8, 4, 1, 1}, New Integer() {3, 6, 4, 1, 1}, New Integer() {3, 4, 6, 1, 1},
            New Integer() {3, 2, 8, 1, 1}, New Integer() {2, 6, 5, 1, 1}, New Integer() {2, 2, 9, 1, 1}}

        ''' <summary>
        ''' The finder sequences for 2 to 11 pairs: A1=1, A2=2, B1=3 ... F2=12, where an odd number is
        ''' the pattern read left to right and an even one the pattern reversed.
        ''' </summary>
        Private Shared ReadOnly FinderSequences()() As Integer = {
            New Integer() {1, 2},
            New Integer() {1, 4, 3},
            New Integer() {1, 6, 3, 8},
            New Integer() {1, 10, 3, 8, 5},
            New Integer() {1, 10, 3, 8, 7, 12},
            New Integer() {1, 10, 3, 8, 9, 12, 11},
            New Integer() {1, 2, 3, 4, 5, 6, 7, 8},
            New Integer() {1, 2, 3, 4, 5, 6, 7, 10, 9},
            New Integer() {1, 2, 3, 4, 5, 6, 7, 10, 11, 12},
            New Integer() {1, 2, 3, 4, 5, 8, 7, 10, 9, 12, 11}}

        Private Shared Function ExpandedCharacter(ByVal value As Integer) As Integer()
            Dim g As Integer = 4
            While ExpandedGSum(g) > value
                g -= 1
            End While
            Dim v As Integer = value - ExpandedGSum(g)
            Dim odd() As Integer = GetWidths(v \ ExpandedEvenTotal(g), ExpandedOddModules(g), 4, ExpandedOddWidest(g), False)
            Dim even() As Integer = GetWidths(v Mod ExpandedEvenTotal(g), 17 - ExpandedOddModules(g), 4, 9 - ExpandedOddWidest(g), True)
            Return Interleave(odd, even)
        End Function

        Private Const FNC1 As Char = ChrW(29)

        ''' <summary>
        ''' The element string of GS1 data: "(AI)value(AI)value..." with an FNC1 after every value of
        ''' variable length that is not the last; data without brackets is a GTIN when it is all
        ''' digits (up to 14), and is taken as it is otherwise (ASCII 29 standing for FNC1).
        ''' </summary>
        Friend Shared Function ElementString(ByVal data As String, ByRef textWithAI As String, ByRef textWithoutAI As String) As String
            If Not data.StartsWith("(") Then
                If data.Length > 0 And data.Length <= 14 And data.All(AddressOf Char.IsDigit) Then
                    Dim g As String = Gtin13(data)
                    data = "(01)" & g & CStr(CheckDigit(g))
                Else
                    textWithAI = data.Replace(FNC1, "")
                    textWithoutAI = textWithAI
                    Return data
                End If
            End If
            Dim sb As New System.Text.StringBuilder()
            textWithAI = data
            textWithoutAI = ""
            Dim pos As Integer = 0
            While pos < data.Length
                Dim close As Integer = data.IndexOf(")"c, pos)
                If data(pos) <> "("c Or close < 0 Then Throw New ArgumentException("Application identifiers are written in brackets, e.g. (01)12345678901231.")
                Dim ai As String = data.Substring(pos + 1, close - pos - 1)
                If ai.Length < 2 Or ai.Length > 4 Or Not ai.All(AddressOf Char.IsDigit) Then Throw New ArgumentException("(" & ai & ") is not an application identifier.")
                Dim nextOpen As Integer = data.IndexOf("("c, close)
                If nextOpen < 0 Then nextOpen = data.Length
                Dim value As String = data.Substring(close + 1, nextOpen - close - 1)
                If value.Length = 0 Then Throw New ArgumentException("(" & ai & ") has no data.")
                Dim fixedLength As Integer = PredefinedLength(ai)
                If fixedLength > 0 And ai.Length + value.Length <> fixedLength Then Throw New ArgumentException("(" & ai & ") takes " & (fixedLength - ai.Length) & " characters.")
                If ai = "01" AndAlso CheckDigit(value.Substring(0, 13)) <> AscW(value(13)) - 48 Then Throw New ArgumentException("The GTIN check digit of " & value & " is wrong.")
                sb.Append(ai).Append(value)
                textWithoutAI &= value
                pos = nextOpen
                If fixedLength = 0 And pos < data.Length Then sb.Append(FNC1)
            End While
            Return sb.ToString()
        End Function

        ''' <summary>The length (AI and data) of the AIs of predefined length, which need no FNC1 after them; 0 for the others.</summary>
        Private Shared Function PredefinedLength(ByVal ai As String) As Integer
            Select Case ai.Substring(0, 2)
                Case "00" : Return 20
                Case "01", "02", "03" : Return 16
                Case "04" : Return 18
                Case "11", "12", "13", "14", "15", "16", "17", "18", "19" : Return 8
                Case "20" : Return 4
                Case "31", "32", "33", "34", "35", "36" : Return 10
                Case "41" : Return 16
            End Select
            Return 0
        End Function

        Private Enum GPMode
            Numeric
            Alpha
            Iso
        End Enum

        Private Shared Sub AppendBits(ByVal bits As System.Text.StringBuilder, ByVal value As Integer, ByVal count As Integer)
            For i As Integer = count - 1 To 0 Step -1
                bits.Append(If(((value >> i) And 1) = 1, "1"c, "0"c))
            Next
        End Sub

        Private Shared Function IsNumericChar(ByVal c As Char) As Boolean
            Return Char.IsDigit(c) Or c = FNC1
        End Function

        Private Shared Function AlphaCode(ByVal c As Char, ByRef bitCount As Integer) As Integer
            If Char.IsDigit(c) Then bitCount = 5 : Return AscW(c) - 48 + 5
            If c = FNC1 Then bitCount = 5 : Return 15
            If c >= "A"c And c <= "Z"c Then bitCount = 6 : Return AscW(c) - 65 + 32
            Dim i As Integer = "*,-./".IndexOf(c)
            If i >= 0 Then bitCount = 6 : Return 58 + i
            Return -1
        End Function

        Private Shared Function IsoCode(ByVal c As Char, ByRef bitCount As Integer) As Integer
            If Char.IsDigit(c) Then bitCount = 5 : Return AscW(c) - 48 + 5
            If c = FNC1 Then bitCount = 5 : Return 15
            If c >= "A"c And c <= "Z"c Then bitCount = 7 : Return AscW(c) - 65 + 64
            If c >= "a"c And c <= "z"c Then bitCount = 7 : Return AscW(c) - 97 + 90
            Dim i As Integer = "!""%&'()*+,-./:;<=>?_ ".IndexOf(c)
            If i >= 0 Then bitCount = 8 : Return 232 + i
            Return -1
        End Function

        ''' <summary>True when the next n characters (or all that are left, if at least 4) are digits.</summary>
        Private Shared Function DigitsAhead(ByVal s As String, ByVal i As Integer, ByVal n As Integer) As Boolean
            Dim count As Integer = 0
            While i + count < s.Length AndAlso count < n AndAlso Char.IsDigit(s(i + count))
                count += 1
            End While
            Return count = n Or (i + count = s.Length And count >= 4)
        End Function

        ''' <summary>
        ''' The general-purpose data field: numeric pairs in 7 bits, alphanumeric and ISO/IEC 646
        ''' characters in 5 to 8 bits, with latches between the three modes; an FNC1 in the
        ''' alphanumeric or ISO/IEC 646 modes returns to the numeric mode.
        ''' </summary>
        Private Shared Sub AppendGeneralPurpose(ByVal bits As System.Text.StringBuilder, ByVal s As String, ByRef mode As GPMode)
            Dim i As Integer = 0
            Dim n As Integer = 0
            While i < s.Length
                Select Case mode
                    Case GPMode.Numeric
                        If i + 1 < s.Length AndAlso IsNumericChar(s(i)) AndAlso IsNumericChar(s(i + 1)) AndAlso Not (s(i) = FNC1 And s(i + 1) = FNC1) Then
                            AppendBits(bits, 11 * NumValue(s(i)) + NumValue(s(i + 1)) + 8, 7)
                            i += 2
                        ElseIf i = s.Length - 1 AndAlso Char.IsDigit(s(i)) Then
                            ' A last single digit: in 4 bits (digit + 1) when 4 to 6 bits are left
                            ' in the last symbol character, otherwise with an FNC1 after it.
                            Dim left As Integer = SymbolBits(bits.Length + 4) - bits.Length
                            If left >= 4 And left < 7 Then
                                AppendBits(bits, NumValue(s(i)) + 1, 4)
                            Else
                                AppendBits(bits, 11 * NumValue(s(i)) + 10 + 8, 7)
                            End If
                            i += 1
                        Else
                            AppendBits(bits, 0, 4)
                            mode = GPMode.Alpha
                        End If
                    Case GPMode.Alpha
                        If s(i) = FNC1 Then
                            AppendBits(bits, 15, 5)
                            mode = GPMode.Numeric
                            i += 1
                        ElseIf DigitsAhead(s, i, 6) Then
                            AppendBits(bits, 0, 3)
                            mode = GPMode.Numeric
                        ElseIf AlphaCode(s(i), n) >= 0 Then
                            AppendBits(bits, AlphaCode(s(i), n), n)
                            i += 1
                        Else
                            AppendBits(bits, 4, 5)
                            mode = GPMode.Iso
                        End If
                    Case GPMode.Iso
                        If s(i) = FNC1 Then
                            AppendBits(bits, 15, 5)
                            mode = GPMode.Numeric
                            i += 1
                        ElseIf DigitsAhead(s, i, 4) Then
                            AppendBits(bits, 0, 3)
                            mode = GPMode.Numeric
                        ElseIf IsoCode(s(i), n) < 0 Then
                            Throw New ArgumentException("GS1 DataBar Expanded cannot encode '" & s(i) & "'.")
                        ElseIf AlphaRunAhead(s, i) Then
                            AppendBits(bits, 4, 5)
                            mode = GPMode.Alpha
                        Else
                            AppendBits(bits, IsoCode(s(i), n), n)
                            i += 1
                        End If
                End Select
            End While
        End Sub

        ''' <summary>True when the next 10 characters (or all that are left) are in the alphanumeric set and include a non-digit.</summary>
        Private Shared Function AlphaRunAhead(ByVal s As String, ByVal i As Integer) As Boolean
            Dim n As Integer
            Dim count As Integer = 0
            While i + count < s.Length AndAlso count < 10
                If s(i + count) = FNC1 Or AlphaCode(s(i + count), n) < 0 Then Return False
                count += 1
            End While
            Return True
        End Function

        Private Shared Function NumValue(ByVal c As Char) As Integer
            If c = FNC1 Then Return 10
            Return AscW(c) - 48
        End Function

        ''' <summary>The bits of the smallest symbol holding the given number of bits: a multiple of 12, at least 36.</summary>
        Private Shared Function SymbolBits(ByVal length As Integer) As Integer
            Return Math.Max(36, ((length + 11) \ 12) * 12)
        End Function

        ''' <summary>
        ''' The binary data of a DataBar Expanded symbol (12 bits a data character). With
        ''' segmentsPerRow (Expanded Stacked), a last row that would hold one symbol character alone
        ''' gets a second one of padding.
        ''' </summary>
        Friend Shared Function ExpandedBits(ByVal elementString As String, Optional ByVal segmentsPerRow As Integer = 0) As String
            Dim bits As New System.Text.StringBuilder()
            bits.Append("0"c) ' linkage flag: no composite component
            Dim rest As String = elementString
            Dim lengthField As Integer
            If elementString.StartsWith("01") And elementString.Length >= 16 AndAlso elementString.Substring(2, 14).All(AddressOf Char.IsDigit) Then
                ' method 1: (01) with its 13 digits compressed, then general-purpose data
                bits.Append("1"c)
                lengthField = bits.Length
                bits.Append("00")
                AppendBits(bits, AscW(elementString(2)) - 48, 4)
                For k As Integer = 0 To 3
                    AppendBits(bits, Integer.Parse(elementString.Substring(3 + 3 * k, 3)), 10)
                Next
                rest = elementString.Substring(16)
            Else
                ' method 00: general-purpose data only
                bits.Append("00")
                lengthField = bits.Length
                bits.Append("00")
            End If
            Dim mode As GPMode = GPMode.Numeric
            AppendGeneralPurpose(bits, rest, mode)
            Dim total As Integer = SymbolBits(bits.Length)
            If segmentsPerRow > 0 AndAlso total \ 12 + 1 > segmentsPerRow AndAlso (total \ 12 + 1) Mod segmentsPerRow = 1 Then total += 12
            If total > 252 Then Throw New ArgumentException("Too much data for GS1 DataBar Expanded.")
            ' padding: a latch out of the numeric mode, then 00100 repeated
            Dim pad As New System.Text.StringBuilder()
            If mode = GPMode.Numeric Then pad.Append("0000")
            While pad.Length < total - bits.Length
                pad.Append("00100")
            End While
            bits.Append(pad.ToString().Substring(0, total - bits.Length))
            ' variable length field: odd number of symbol characters, more than 14 of them
            Dim symbolChars As Integer = total \ 12 + 1
            bits(lengthField) = If(symbolChars Mod 2 = 1, "1"c, "0"c)
            bits(lengthField + 1) = If(symbolChars > 14, "1"c, "0"c)
            Return bits.ToString()
        End Function

        ''' <summary>The element widths of each pair (a left character, a finder, a right character) of a DataBar Expanded symbol.</summary>
        Friend Shared Function ExpandedPairs(ByVal bits As String) As List(Of Integer())
            Dim dataChars As Integer = bits.Length \ 12
            Dim symbolChars As Integer = dataChars + 1
            Dim pairs As Integer = (symbolChars + 1) \ 2
            Dim sequence() As Integer = FinderSequences(pairs - 2)
            Dim chars(symbolChars - 1)() As Integer
            Dim checksum As Integer = 0
            For k As Integer = 1 To dataChars
                chars(k) = ExpandedCharacter(Convert.ToInt32(bits.Substring(12 * (k - 1), 12), 2))
                ' weights: a row of 8 for each side of each finder, the left side of A1 (the check character) having none
                Dim finder As Integer = sequence(k \ 2)
                Dim row As Integer = 4 * ((finder - 1) \ 2) + If(finder Mod 2 = 1, 0, 2) + (k Mod 2) - 1
                For j As Integer = 0 To 7
                    checksum += chars(k)(j) * Weight(8 * row + j, 211)
                Next
            Next
            chars(0) = ExpandedCharacter(211 * (symbolChars - 4) + checksum Mod 211)
            Dim result As New List(Of Integer())
            For p As Integer = 0 To pairs - 1
                Dim w As New List(Of Integer)(chars(2 * p))
                Dim finder() As Integer = ExpandedFinders((sequence(p) - 1) \ 2)
                w.AddRange(If(sequence(p) Mod 2 = 1, finder, Reversed(finder)))
                If 2 * p + 1 < symbolChars Then w.AddRange(Reversed(chars(2 * p + 1)))
                result.Add(w.ToArray())
            Next
            Return result
        End Function

        Private Shared Function EncodeExpanded(ByVal data As String, ByVal segmentsPerRow As Integer) As DatabarSymbol
            Dim s As New DatabarSymbol()
            Dim elements As String = ElementString(data, s.TextWithAI, s.TextWithoutAI)
            Dim perRow As Integer = 11
            If segmentsPerRow > 0 Then perRow = Math.Max(1, segmentsPerRow \ 2)
            Dim pairs As List(Of Integer()) = ExpandedPairs(ExpandedBits(elements, 2 * perRow))
            If perRow >= pairs.Count Then
                Dim w As New List(Of Integer) From {1, 1}
                For Each p As Integer() In pairs
                    w.AddRange(p)
                Next
                w.AddRange({1, 1})
                AddRow(s, ToModules(w, False), 34)
                Return s
            End If
            ' Expanded Stacked: perRow pairs a row. Odd rows start light; even rows start dark, and
            ' are read right to left when a row holds an even number of pairs.
            Dim rows As New List(Of Boolean())
            Dim finders As New List(Of Boolean())
            Dim reversedRows As New List(Of Boolean)
            Dim shiftedRows As New List(Of Boolean)
            Dim rowCount As Integer = (pairs.Count + perRow - 1) \ perRow
            For r As Integer = 0 To rowCount - 1
                Dim w As New List(Of Integer)
                ' the elements of the finders are marked by a negative width
                For p As Integer = r * perRow To Math.Min(pairs.Count, (r + 1) * perRow) - 1
                    For e As Integer = 0 To pairs(p).Length - 1
                        w.Add(If(e >= 8 And e < 13, -pairs(p)(e), pairs(p)(e)))
                    Next
                Next
                Dim evenRow As Boolean = r Mod 2 = 1
                Dim dark As Boolean = evenRow
                reversedRows.Add(False)
                shiftedRows.Add(False)
                If evenRow And perRow Mod 2 = 0 Then
                    If r = rowCount - 1 And (rowCount * perRow - pairs.Count) Mod 2 = 1 Then
                        ' a short last row that would start dark is read left to right, one module further right
                        w.InsertRange(0, {2, 1})
                        dark = False
                        shiftedRows(r) = True
                    Else
                        w.Reverse()
                        w.InsertRange(0, {1, 1})
                        reversedRows(r) = True
                    End If
                Else
                    w.InsertRange(0, {1, 1})
                End If
                w.AddRange({1, 1})
                rows.Add(ToModules(w.Select(Function(e) Math.Abs(e)), dark))
                Dim inFinder As New List(Of Boolean)
                For Each e As Integer In w
                    inFinder.AddRange(Enumerable.Repeat(e < 0, Math.Abs(e)))
                Next
                finders.Add(inFinder.ToArray())
            Next
            Dim width As Integer = rows.Max(Function(m) m.Length)
            For r As Integer = 0 To rows.Count - 1
                If r > 0 Then
                    AddRow(s, ExpandedSeparator(rows(r - 1), finders(r - 1), reversedRows(r - 1), shiftedRows(r - 1), width), 1, True)
                    AddRow(s, CheckerSeparator(width), 1, True)
                    AddRow(s, ExpandedSeparator(rows(r), finders(r), reversedRows(r), shiftedRows(r), width), 1, True)
                End If
                Dim row(width - 1) As Boolean
                Array.Copy(rows(r), row, rows(r).Length)
                AddRow(s, row, 34)
            Next
            Return s
        End Function

        ''' <summary>
        ''' A separator row of Expanded Stacked next to a row: its complement with four light modules
        ''' at each end (five at the start of a shifted row), and, over the finders, light and dark
        ''' alternating where the row is light, in the direction the row is read.
        ''' </summary>
        Private Shared Function ExpandedSeparator(ByVal row() As Boolean, ByVal inFinder() As Boolean, ByVal reversed As Boolean, ByVal shifted As Boolean, ByVal width As Integer) As Boolean()
            Dim sep(width - 1) As Boolean
            Dim first As Integer = If(shifted, 5, 4)
            Dim last As Integer = row.Length - 5
            For k As Integer = 0 To last - first
                Dim i As Integer = If(reversed, last - k, first + k)
                Dim previous As Integer = If(reversed, i + 1, i - 1)
                sep(i) = Not row(i)
                If inFinder(i) And Not row(i) And sep(previous) Then sep(i) = False
            Next
            Return sep
        End Function

#End Region

    End Class

End Namespace
