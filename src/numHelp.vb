Public Class NumHelp
    ' This function returns a float value from the converted string value. 
    ' If the number is too high then Single.MaxValue is returned. If the 
    ' number is too small then Single.MinValue is returned.
    Public Shared Function forceAsSng(ByVal num As String) As Single
        'Returns the corresponding float (Single in vb) value from a passed string. Value will be set to single.max if the passed value is too large, single min if the single passed is to small.
        If num.Trim = "" Then Return 0
        ' Blank or non-numeric text returns 0 without an exception. CSng parses with the current
        ' culture.
        Try
            ' Is the input a valid number type?
            If IsNumeric(num) Then
                ' Force cast to a single.
                Dim f As Single = CSng(num)
                ' Is the number a NaN, Positive Infinity, or Negative Infinity?
                If (Single.IsNaN(f) = True) Then
                    ' Return zero.
                    Return 0
                ElseIf (Single.IsPositiveInfinity(f) = True) Then
                    ' Return the maximum number type can hold.
                    Return Single.MaxValue
                ElseIf (Single.IsNegativeInfinity(f) = True) Then
                    ' Return the minimum number type can hold.
                    Return Single.MinValue
                ElseIf (Single.IsInfinity(f) = True) Then
                    ' Return the maximum number type can hold.
                    Return Single.MaxValue
                End If
                ' Return the valid converted number.
                Return f
            Else
                ' Not a valid number.
                Return 0
            End If
        Catch e As OverflowException
            ' Is this a negative number?
            If (Left(num.Trim, 1) = "-") Then
                ' Return the minimum number type our variable can hold.
                Return Single.MinValue
            Else
                ' Return the maximum number type our variable can hold.
                Return Single.MaxValue
            End If
        End Try
    End Function

    ' This function returns a integer value from a converted float value. If 
    ' the number is too high then Integer.MaxValue is returned. If the 
    ' number is too small then Integer.MinValue is returned.
    Public Shared Function forceAsInt(ByVal num As Single) As Integer
        ' Infinities are clamped to the Integer range and NaN becomes 0. CInt rounds halves to
        ' even, e.g. 2.5 gives 2 and 3.5 gives 4. Values outside the Integer range overflow and
        ' are clamped in the Catch.
        Try
            ' Is the input a valid number type?
            If IsNumeric(num) Then
                ' Is the number a NaN, Positive Infinity, or Negative Infinity?
                If (Single.IsNaN(num) = True) Then
                    ' Return zero.
                    Return 0
                ElseIf (Single.IsPositiveInfinity(num) = True) Then
                    ' Return the maximum number type can hold.
                    Return Integer.MaxValue
                ElseIf (Single.IsNegativeInfinity(num) = True) Then
                    ' Return the minimum number type can hold.
                    Return Integer.MinValue
                ElseIf (Single.IsInfinity(num) = True) Then
                    ' Return the maximum number type can hold.
                    Return Integer.MaxValue
                End If
                ' Return the valid converted number.
                Return CInt(num)
            Else
                ' Not a valid number.
                Return 0
            End If
        Catch e As OverflowException
            ' Is this a negative number?
            If (num < 0) Then
                ' Return the minimum number type our variable can hold.
                Return Integer.MinValue
            Else
                ' Return the maximum number type our variable can hold.
                Return Integer.MaxValue
            End If
        End Try
    End Function

    ' This function returns a integer value from a converted string value. If 
    ' the number is too high then Integer.MaxValue is returned. If the 
    ' number is too small then Integer.MinValue is returned.
    Public Shared Function forceAsInt(ByVal num As String) As Integer
        ' Blank input returns 0. Integer.MinValue and MaxValue are the clamp limits for
        ' out-of-range text.
        If num.Trim = "" Then Return 0
        ' CInt parses with the current culture and rounds halves to even, e.g. "2.5" gives 2. Only
        ' overflow is caught, and the side is chosen by a leading "-" on the trimmed text.
        Try
            ' Is the input a valid number type?
            If IsNumeric(num) Then
                ' Return the valid converted number.
                Return CInt(num)
            Else
                ' Not a valid number.
                Return 0
            End If
        Catch e As OverflowException
            ' Is this a negative number?
            If (Left(num.Trim, 1) = "-") Then
                ' Return the minimum number type our variable can hold.
                Return Integer.MinValue
            Else
                ' Return the maximum number type our variable can hold.
                Return Integer.MaxValue
            End If
        End Try
    End Function

End Class
