Imports System.Globalization

''' <summary>
''' Stores a decimal number as text in the current culture's format, so sums never pass through
''' floating point. The Value setter normalises every input to an optional leading negative sign, at
''' least one whole digit, and fraction digits without trailing zeros. For example "012.30" becomes
''' "12.3", ".475" becomes "0.475" and "100." becomes "100".
''' </summary>
Public Class precisionNumber
    'This class will store numbers in a string as Accurate Number (Passed to the class) stored as mAccurateNumber Value.
    'Accurate number properties are stored on the number without losing any decimal value.
    'This allows the user to add numbers with fractions and adjust numbers
    'by very small increments without losing these increments to precision loss.
#Region " Class Variables "
    ''' <summary>
    ''' Holds the normalised text. It is written only by the Value setter, which the constructor
    ''' also goes through.
    ''' </summary>
    Private mAccurateNumber As String
#End Region

#Region " Class Functions and Subs "
#Region " Class Functions "

    'Compare this numbers value against another number
    Public Function greaterThan(ByVal n As precisionNumber) As Boolean
        'Check if one number is negative and one is positve (This is a simple way to check this)
        If Me.isPositive And Not n.isPositive Then
            ' Signs differ, so the sign alone decides. Zero has no sign character, so it counts as
            ' positive here.
            Return True
        ElseIf n.isPositive And Not Me.isPositive Then
            Return False
        End If

        'Compare numbers with a different number of digits: (be sure to account for negative numbers
        'A positive number with fewer digits is always less than a number with more digits.
        If Len(n.int) < Len(Me.int) Then
            ' Lengths are of the whole parts, which share the same sign here.
            ' When magnitudes are both positive, the longer one wins; when both are negative, the
            ' result flips.
            If Me.isPositive Then
                Return True
            Else
                Return False
            End If
        ElseIf Len(n.int) > Len(Me.int) Then
            If Me.isPositive Then
                Return False
            Else
                Return True
            End If
        End If

        'Compare individual digits where both numbers have the same number of digits
        'Example: If the first number that has a greater One's place value than the second-- it is the greater number
        Dim j As Integer
        Dim b, a As Byte
        Dim pass As Boolean
        ' Same whole length: the first differing digit from the left decides. A larger digit means
        ' greater for positives and smaller for negatives.
        For j = 1 To Math.Min(Len(n.uValue), Len(Me.uValue))
            If Mid(n.uValue, j, 1) = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator Then Continue For
            b = CByte(Mid(n.uValue, j, 1))
            a = CByte(Mid(Me.uValue, j, 1))
            If a > b Then
                If Me.isPositive Then
                    Return True
                Else
                    Return False
                End If
            ElseIf a < b Then
                If Me.isPositive Then
                    Return False
                Else
                    Return True
                End If
            End If
        Next

        ' Values equal up to the shorter text reach this line. The longer one has more fraction
        ' digits and so the larger magnitude; equal values give False, so greaterThan is strict.
        If Len(Me.uValue) <> Len(n.uValue) Then
            pass = (Len(Me.uValue) > Len(n.uValue)) = Me.isPositive
        End If
        Return pass
    End Function

    'Add the number pn to the current number (without having to convert it to a float)
    Public Shared Operator +(ByVal augend As precisionNumber, ByVal pn As precisionNumber) As precisionNumber
        'Get the integer and fraction values of the numbers to add
        Dim addendWhole As String, addendFraction As String, augendFraction As String, unpaddedNumber As String, augendWhole As String, augendSign As String, addendSign As String, tmp2 As String, paddedNumber As String
        Dim FracPlaces As Integer
        addendSign = ""
        tmp2 = ""
        augendFraction = ""
        unpaddedNumber = ""
        addendWhole = ""
        addendFraction = ""
        augendWhole = ""
        augendSign = ""

        'The negative sign of each number is stored separately from its digits.
        'The whole part and the fraction of each number are then joined into one whole number with the negative sign prepended.
        'The number with fewer fraction digits gets trailing zeros so that both have the same number of fraction digits.
        'The whole numbers are then added and the decimal separator is put back.
        'Convert number 1 to numbers that can be added
        augendWhole = augend.int
        ' augendSign carries this number's sign and addendSign carries pn's sign. augendWhole,
        ' augendFraction, addendWhole and addendFraction end up as unsigned whole and fraction digits.
        augendFraction = augend.fraction
        If Not augend.isPositive Then
            augendSign = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            ' The fraction part never carries the sign after normalisation, but the guard keeps
            ' the strip harmless.
            If Left(augendFraction, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                augendFraction = Right(augendFraction, Len(augendFraction) - 1)
            End If
            If Left(augendWhole, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                augendWhole = Right(augendWhole, Len(augendWhole) - 1)
            End If
        End If
        'Convert number 2 to numbers that can be added
        addendWhole = pn.int
        addendFraction = pn.fraction
        If Not pn.isPositive Then
            addendSign = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Left(addendFraction, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                addendFraction = Right(addendFraction, Len(addendFraction) - 1)
            End If
            If Left(addendWhole, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                addendWhole = Right(addendWhole, Len(addendWhole) - 1)
            End If
        End If

        Dim i, z As Integer
        'Add zeros to the number that has fewer fraction digits so that both numbers have the same number of fraction digits
        i = Len(pn.fraction) - Len(augend.fraction)
        ' unpaddedNumber takes the operand with more fraction digits unchanged. paddedNumber takes the other
        ' one, to be padded with zeros.
        If i >= 0 Then
            FracPlaces = Len(addendFraction)
            unpaddedNumber = addendSign & addendWhole & addendFraction
            paddedNumber = augendSign & augendWhole & augendFraction
        Else
            FracPlaces = Len(augendFraction)
            unpaddedNumber = augendSign & augendWhole & augendFraction
            paddedNumber = addendSign & addendWhole & addendFraction
        End If
        ' Each appended zero multiplies the joined value by ten, so both joined values share one
        ' scale. The separator is later reinserted FracPlaces digits from the right.
        For z = 0 To Math.Abs(i) - 1 'We will be adding 1 zero to the tail for each missing fraction digit.
            paddedNumber = paddedNumber & "0"
        Next

        ' Example: -1.25 + 3.5 joins as "-125" and "35"+"0"="350". The digit sum gives "225", and
        ' the separator put back two places from the right gives "2.25".
        tmp2 = augend.sumWholeNumbers(paddedNumber, unpaddedNumber)

        'Put the decimal separator back in front of the fraction digits
        tmp2 = Left(tmp2, Len(tmp2) - FracPlaces) & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Right(tmp2, FracPlaces)

        'Return the sum of the numbers as a string (So we dont lose any precision)
        Return New precisionNumber(tmp2)

    End Operator
    ''' <summary>
    ''' Adds two signed whole-number strings digit by digit. Equal signs add magnitudes; differing
    ''' signs subtract the smaller magnitude from the larger. Leading zeros such as "001" are left
    ''' for the precisionNumber constructor in op_Add to strip.
    ''' </summary>
    Private Function sumWholeNumbers(ByVal n1 As String, ByVal n2 As String) As String

        'Add the whole numbers
        'Cycle digit by digit through the numbers n1 and n2, adding them as we go.
        Dim digit, digit2 As Integer
        Dim length1, length2, tmpnum, i As Integer 'length of the larger number and of the smaller number
        Dim neg, borrow, carry As Boolean
        Dim finalNumber As String = "", tmp As String, tmp2 As String, n3 As String, n4 As String
        tmp = ""
        tmp2 = ""
        n3 = ""
        n4 = ""
        Dim num1, num2 As String

        'check if numbers are negative
        If Left(n1, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            num1 = Right(n1, Len(n1) - 1)
        Else
            num1 = n1
        End If
        If Left(n2, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            num2 = Right(n2, Len(n2) - 1)
        Else
            num2 = n2
        End If

        'compare the numbers to find greater nunmber on a digit-by-digit bases
        Dim A As precisionNumber
        A = New precisionNumber(num1)
        ' Magnitudes are compared unsigned. When they are equal, greaterThan is False and n2 is
        ' taken as the larger.
        If A.greaterThan(New precisionNumber(num2)) Then
            'N1 is larger than N2
            n3 = n1
            n4 = n2
        Else
            'N2 is larger than N1
            n3 = n2
            n4 = n1
        End If

        'Check for negative numbers and add the negative Sign to the final number
        'Remove the negative signs so they do not confuse the digit-by-digit numbers of two numbers being added
        If Left(n3, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            length1 = Len(n3) - 1
            n3 = Right(n3, length1)
            ' The result takes the sign of the larger-magnitude operand, e.g. 350 + -125 gives
            ' 225.
            tmp = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
        Else
            length1 = Len(n3)
        End If
        If Left(n4, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            length2 = Len(n4) - 1
            n4 = Right(n4, length2)
            tmp2 = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
        Else
            length2 = Len(n4)
        End If
        ' neg is True when both signs match, which selects digit addition rather than subtraction.
        If tmp = tmp2 Then
            'Both numbers have the same sign: add them
            neg = True
        End If

        'Cycle through each digit of each number and add them starting from one's place
        carry = False  'False by default, True if needing to carry the 1
        ' tmpnum walks n4 right-aligned with i in n3. Once it drops below 1, n4 has run out and
        ' its digit counts as 0.
        tmpnum = length2 + 1 'start at the one's place (the lowest value digit: Is at the end of the number)
        For i = length1 To 1 Step -1 'start at the one's place (the lowest value digit: Is at the end of the number)
            tmpnum = tmpnum - 1

            'set "digit" to the digit in the current place of the larger number
            'make sure we don not try to access a part of the string variable that does not "contain" a stored value
            If Mid(n3, i, 1) = "" Then
                digit = 0
            Else
                digit = CByte(Mid(n3, i, 1))
            End If
            'set digit2 to the digit in the current place of the smaller number

            If tmpnum < 1 Then
                digit2 = 0
            ElseIf Mid(n4, tmpnum, 1) = "" Then
                digit2 = 0
            Else
                digit2 = CByte(Mid(n4, tmpnum, 1))
            End If

            'n3 is one number and n4 is another. n3>n4. Line them up so their corresponding digits are adjacent.
            'Cycle through each number 1 digit at a time (starting with the rightmost).
            'If a 10 was borrowed for the previous digit then take it from this digit.
            If borrow Then
                ' A pending borrow from a 0 turns it into 9 and stays pending for the next digit
                ' to the left.
                If digit = 0 Then
                    digit = 9
                Else
                    digit = digit - 1
                    borrow = False
                End If
            End If
            'If a 1 was carried from the previous digit then add it to this digit.
            If carry Then
                digit = digit + 1
                carry = False
            End If


            If neg = True Then
                If digit + digit2 > 9 Then
                    ' A digit sum of 10 to 18 keeps its units digit and carries 1 leftward.
                    finalNumber = Right(CStr(digit + digit2), 1) & finalNumber
                    carry = True
                Else
                    finalNumber = CStr(digit + digit2) & finalNumber
                End If
            Else

                'If you are going to subtract a larger digit from a smaller one, borrow a ten from the next digit
                If digit2 <= digit Then
                    finalNumber = CStr(digit - digit2) & finalNumber
                Else
                    'Borrow a 10 from the next digit
                    finalNumber = CStr(10 + digit - digit2) & finalNumber
                    ' Example: 350 - 125 borrows at the units (10+0-5=5), then 4-2=2 and 3-1=2,
                    ' giving "225".
                    borrow = True
                End If
            End If

        Next
        If carry Then
            ' A carry out of the top digit adds a new leading 1, e.g. 95 + 7 gives "102".
            finalNumber = "1" & finalNumber
        End If
        Return tmp & finalNumber
    End Function

#End Region

#Region " Class Subs "

#End Region
#End Region

#Region " Class Properties "
    'Accurate number example: "-12.3"
    'The number to the left of the decimal separator is "-12" and the number to the right of it is "3"

    'Get the number without the first negative sign.
    Public ReadOnly Property uValue() As String
        Get
            'The uValue will check if the first character is a negative Sign ("-"). If so it
            'will return the Value without the negative Sign; otherwise it will return the
            'Value unchanged.
            If Not isPositive() Then
                Return Right(Me.Value, Len(Me.Value) - 1)
            Else
                Return Me.Value
            End If
        End Get
    End Property

    'Get or Set the number as a string and convert it to an accurateNumber
    Public Property [Value]() As String
        Get
            Return mAccurateNumber
        End Get
        Set(ByVal inputNumber As String)
            'Value Examples: "12.30", ".475", "4.0", "100."
            'The above style values will be converted to an AccurateNumber style value to
            'allow for small increments to never "round up" and for precision issues to be
            'avoided.

            'Remove leading and trailing spaces
            inputNumber = Trim(inputNumber)

            'Remove any trailing zeroes (if there is no decimal point then do nothing.
            'this handles values with zeroes after the decimal place)
            If InStr(inputNumber, NumberFormatInfo.CurrentInfo.NumberDecimalSeparator) > 0 And InStr(1, inputNumber, "E", CompareMethod.Text) = 0 Then 'Bug fix for international numbering systems
                'Loop through the right most character in the number
                'and truncate it, if it is zero, for any zeros to the right of
                'a decimal place.
                While Right(inputNumber, 1) = CStr(0)
                    ' Trailing zeros are stripped only when a separator is present, so "100" keeps
                    ' its zeros while "4.50" becomes "4.5".
                    inputNumber = Left(inputNumber, Len(inputNumber) - 1)
                End While
            End If

            'Remove any leading zeroes ("012" to "12")
            While Left(inputNumber, 1) = "0"
                ' Leading zeros go, e.g. "0.5" becomes ".5". A missing whole part is restored as
                ' "0" further down.
                inputNumber = Right(inputNumber, Len(inputNumber) - 1)
            End While

            'Handle negative zero
            While Left(inputNumber, 1) = NumberFormatInfo.CurrentInfo.NegativeSign And Mid(inputNumber, 2, 1) = "0"
                ' Zeros after a leading sign are removed one at a time, e.g. "-007" becomes "-7"
                ' and "-0.5" becomes "-.5".
                inputNumber = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & Right(inputNumber, Len(inputNumber) - 2)
            End While

            'Remove a trailing decimal point "123." to "123"
            If Right(inputNumber, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator Then
                inputNumber = Left(inputNumber, Len(inputNumber) - 1)
            End If

            'A lone negative sign or an empty value is zero
            If inputNumber = NumberFormatInfo.CurrentInfo.NegativeSign Or inputNumber = "" Then
                ' An empty value or a lone sign is stored as zero.
                inputNumber = CStr(0)
            End If


            'Basic Rule: No value can store more than one negative sign
            Dim hasDecimal As Boolean, I As Integer 'Flags for hasDecimal place, and I for loops/cycles
            Dim preDecimal As String = "" 'Used to achieve the left of the decimal place value of the passed value
            Dim postDecimal As String = "" 'Used to achieve right of the decimal place value of the passed value
            Dim Number As String = "" 'Used to cycle through each character of the passed value
            Dim inScientificNotation As Boolean = False
            Dim inScientificNotationPositive As Boolean = False
            Dim exponentNumber As String = ""


            'isNegative is true if the passed Value starts with a negative sign ('-')
            Dim isNegative As Boolean = False

            'Check each character of the number
            'determine if the first character is a negative sign. If it is set the isNegative flag
            If Left(inputNumber, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                isNegative = True
                ' Parsing starts after the sign, so any later negative sign is rejected below.
                I = 2
            Else
                I = 1
            End If
            'Start at 2 for negative numbers, meaning ignore their negative sign
            For I = I To Len(inputNumber)
                'Cycle each character of the string and separate the number into: A value like 12.79:
                '   preDecimal = "12"
                '   postDecimal = "79"
                Number = Mid(inputNumber, I, 1) 'The current character in the string
                ' Each character is tested on its own. Digits go to the exponent once an "E" or
                ' "e" has been seen, otherwise before or after the separator.
                If IsNumeric(Number) Then
                    'Number is a digit
                    If inScientificNotation Or inScientificNotationPositive Then
                        'if a number 10.4e-09 is in scientific notation keep
                        'track of it and add it to the exponent numbers
                        exponentNumber = exponentNumber & Number
                    ElseIf hasDecimal Then
                        'If we are numbering after the decimal point (If hasDecimal) then set postDecimal
                        postDecimal = postDecimal & Number
                    Else
                        'If we are numbering before the decimal point (If NOT hasDecimal) then set preDecimal
                        preDecimal = preDecimal & Number
                    End If

                    'Cycle go to next character in string
                Else 'the character is not numeric
                    ' The culture's currency group separator is skipped, so "1,234" reads as 1234
                    ' where that separator is ",".
                    If Not Number = NumberFormatInfo.CurrentInfo.CurrencyGroupSeparator Then  'skip the group separator
                        'Number is not a digit. Perform an action based on the type of non digit it is. 

                        If UCase(Number) = "E" And Not inScientificNotation And Not inScientificNotationPositive Then
                            'make sure an "E" has trailing charcaters to be checked for negative or positive.
                            If Len(inputNumber) > I Then

                                'determine if scientifc notation value is positive or negative
                                If Mid(inputNumber, I + 1, 1) = "-" Then

                                    'if the E is not at the end of the string, set the
                                    'inScientificNotation to true and add 1 to the cycle
                                    If Len(inputNumber) >= I + 2 Then
                                        inScientificNotation = True
                                        ' Skips the exponent sign character so it is not read as a
                                        ' second negative sign.
                                        I = I + 1
                                    Else
                                        'if the E- is at the end of the string display error
                                        MsgBox("A number can not have a E- in it without a following value." & Chr(13) & "Value not set(precisionNumber:Value)", MsgBoxStyle.Critical)
                                        ' Invalid input shows a critical message box and stops
                                        ' parsing, so setting Value or constructing can raise UI.
                                        inputNumber = "0"
                                        Exit For
                                    End If
                                ElseIf Mid(inputNumber, I + 1, 1) = "+" Then
                                    'if the E is not at the end of the string, set the
                                    'inScientificNotationPositive to true and add 1 to the cycle
                                    If Len(inputNumber) >= I + 2 Then
                                        inScientificNotationPositive = True
                                        I = I + 1
                                    Else

                                        'if the E+ is at the end of the string display error
                                        MsgBox("A number can not have a E+ in it without a following value." & Chr(13) & "Value not set(precisionNumber:Value)", MsgBoxStyle.Critical)
                                        inputNumber = "0"
                                        Exit For
                                    End If
                                Else
                                    'scientifc notation value default is positive
                                    inScientificNotationPositive = True
                                End If
                            Else

                                'if the E is at the end of the string display error message
                                MsgBox("A number can not have a E in it." & Chr(13) & "Value not set(precisionNumber:Value)", MsgBoxStyle.Critical)
                                inputNumber = "0"
                                Exit For
                            End If
                        ElseIf Number = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator And Not inScientificNotation And Not inScientificNotationPositive Then 'Bug fix for international numbering systems
                            If hasDecimal Then  'If we have already had a decimal place then display error message
                                MsgBox("A number can not have more than one '" & NumberFormatInfo.CurrentInfo.NumberDecimalSeparator & "'." & Chr(13) & "Value not set(precisionNumber:Value)", MsgBoxStyle.Critical)
                                inputNumber = "0"
                                Exit For
                            Else
                                'Number is a decimal separator.
                                hasDecimal = True
                            End If
                        ElseIf Number = NumberFormatInfo.CurrentInfo.NegativeSign Then
                            'If we have found another negative sign in the Value
                            'display a value not set message
                            MsgBox("A number can not have more than one negative sign." & Chr(13) & "Value not set(precisionNumber:Value)", MsgBoxStyle.Critical)
                            inputNumber = "0"
                            Exit For
                        Else
                            'Number is not a number or a period, display a message indicationg the error
                            MsgBox("A number can not have a " & Number & " in it." & Chr(13) & "Value not set(precisionNumber:Value)", MsgBoxStyle.Critical)
                            inputNumber = "0"
                            Exit For
                        End If

                    End If
                End If
            Next
            If inputNumber = "0" Then
                'Nothing parsed before a rejected character is kept
                preDecimal = ""
                postDecimal = ""
                isNegative = False
                inScientificNotation = False
                inScientificNotationPositive = False
            End If
            If inScientificNotation Or inScientificNotationPositive Then

                Dim j, k As Integer

                'shift the decimal separator by the exponent
                k = CInt(exponentNumber)
                ' Each step moves one digit across the separator. Positive exponents move digits
                ' from the fraction to the whole part; negative exponents do the reverse.
                For j = 1 To k
                    If inScientificNotationPositive Then
                        If postDecimal <> "" Then
                            'move one digit from the postDecimal to the preDecimal for each increase in positive power
                            'example: 1.2335E+03 = 1233.5

                            preDecimal = preDecimal & Left(postDecimal, 1)
                            postDecimal = Mid(postDecimal, 2, Len(postDecimal) - 1)
                        Else
                            ' Past the last fraction digit zeros are appended, e.g. "1.2E+03"
                            ' gives "1200".
                            preDecimal = preDecimal & CStr(0)
                        End If
                    Else 'inScientificNotation -
                        If preDecimal <> "" Then
                            'move one digit from the preDecimal to the postDecimal for each increase in negative power
                            'example: 1.2335E-03 = 0.0012335

                            postDecimal = Right(preDecimal, 1) & postDecimal
                            preDecimal = Mid(preDecimal, 1, Len(preDecimal) - 1)
                        Else
                            ' Past the first whole digit zeros are prefixed, e.g. "5E-03" gives
                            ' post "005", stored as "0.005".
                            postDecimal = CStr(0) & postDecimal
                        End If
                    End If
                Next
                'Drop leading whole zeros and trailing fraction zeros left by the shift
                While Left(preDecimal, 1) = "0"
                    preDecimal = Mid(preDecimal, 2)
                End While
                While Right(postDecimal, 1) = "0"
                    postDecimal = Left(postDecimal, Len(postDecimal) - 1)
                End While
            End If
            If preDecimal = "" Then
                preDecimal = CStr(0)
            End If

            If isNegative Then
                preDecimal = NumberFormatInfo.CurrentInfo.NegativeSign & preDecimal
            End If

            If postDecimal = "" Then
                ' Whole values are stored without a separator, which the int and fraction
                ' properties rely on.
                mAccurateNumber = preDecimal
            Else
                mAccurateNumber = preDecimal & NumberFormatInfo.CurrentInfo.NumberDecimalSeparator & postDecimal 'Bug fix for international numbering systems
            End If
        End Set
    End Property

    'Return the whole number section of the number
    Public ReadOnly Property int() As String
        Get
            ' The whole part keeps the leading negative sign, e.g. "-12.3" gives "-12".
            If InStr(mAccurateNumber, Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) > 0 Then 'Bug fix for international numbering systems
                Return Split(mAccurateNumber, Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(0) 'Bug fix for international numbering systems
            Else
                Return mAccurateNumber
            End If
        End Get
    End Property

    'Return the fractional part of the number
    Public ReadOnly Property fraction() As String
        Get
            ' Values without a separator report "0" as their fraction, never an empty string.
            If InStr(mAccurateNumber, Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) > 0 Then 'Bug fix for international numbering systems
                Return Split(mAccurateNumber, Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(1) 'Bug fix for international numbering systems
            Else
                Return "0"
            End If
        End Get
    End Property
#End Region

#Region " Subs and Functions Needed to set Properties "
    'Must have accurate number to create a precisionNumber
    Public Sub New(ByVal accurateNumber As String)
        MyBase.New()
        ' Going through Value means every instance holds normalised text.
        Value = accurateNumber
    End Sub

    'Check if the number is positive
    Public Function isPositive() As Boolean
        'Return true if the number is positive, false if not
        Dim n1 As String = Left(mAccurateNumber, 1)
        ' Only the first character is checked, so "0" counts as positive.
        If n1 = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then 'Bug fix for international numbering systems
            Return False
        Else
            Return True
        End If
    End Function
#End Region
End Class
