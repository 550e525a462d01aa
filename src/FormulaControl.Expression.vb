' Evaluates a formula string character by character, turning literals, quoted strings, operators
' and built-in functions into a flat collection of formulaNode items, then reducing that
' collection in five fixed passes: multiply and divide, add and subtract, ampersand, comparisons,
' and comma joining. Each parenthesised group or function argument list is resolved by a recursive
' call on the text inside its matching parentheses. Before that call the caller saves the shared
' index, sets it to 1 and restores it afterwards. Function names are colored through makeColor at
' positions shifted by colorOffset. Errors come back as nodes whose value is an error message.
Option Explicit On
Option Strict Off

Partial Public Class FormulaControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Returns one formulaNode whose value is the result, or error-message text when parsing or
    ''' evaluation fails; every nested call here checks such results with
    ''' IsExpressionValueSetAsError and passes them straight up. silent is handed to
    ''' ErrorMessageFromErrorType and to every nested call, and while it is True no message box is
    ''' shown. colorOffset is added to every coloring position, so a nested argument colors the
    ''' characters it really occupies in the outer text. Scanning begins at the current index, not
    ''' necessarily at the first character.
    ''' </summary>
    Private Function resolveExpression(ByVal expression As String, ByVal silent As Boolean, Optional ByVal colorOffset As Int32 = 0) As formulaNode
        'returns a string value formulaNode, resolves the function.
        On Error GoTo errHandler
        ' errState lets errPoint report a specific error kind. When it is still None at errPoint,
        ' the generic ParseError message is returned instead. Any runtime error, such as CType or
        ' CDbl failing on text that is not a number, jumps through On Error to errHandler at the
        ' end instead of reaching errPoint.
        Dim errState As ErrorTypes = ErrorTypes.None
        ' The entry trace is always written. The matching exit trace is written only on the error
        ' paths, after the missing-parenthesis message and at errPoint, not on a normal return.
        Debugger.traceOut("IN-FormulaControl:resolveExpression")

        ' Blank or whitespace-only text returns a node with an empty value before any coloring or
        ' shared state is touched. For example, a LEFT, MID or RIGHT whose text piece is empty
        ' resolves through here to an empty string.
        If Trim(expression) = "" Then
            Dim ZeroValue As New formulaNode
            ZeroValue.value = ""
            Return ZeroValue
        End If

        ' Saves the caret position of txFormula. tidyUP, errPoint and errHandler add it to
        ' colorOffset for their closing makeColor call. Each nested call stores the same value
        ' again, because scanning does not move the caret.
        initialSelectionStartIndex = txFormula.SelectionStart

        ' ansNodeCol is a 1-based VB Collection of formulaNode items in source order, with operand
        ' nodes carrying value and operator nodes carrying operator. The reduction passes later
        ' overwrite and remove items in place, so positions shift while they run.
        Dim ansNodeCol As New Collection
        ' temp accumulates the characters of the operand being read. tempval, like the local sExp
        ' and xxxParam strings in later handlers, is first set to a marker word and is replaced
        ' only when a matching closing parenthesis is found. So a value still equal to its marker
        ' after the search means no ')' matched.
        Dim ch, temp, tempval As String
        ' i and j scan forward for closing parentheses, and l counts parenthesis depth for $(. pos
        ' is the current 1-based character position in expression, and handlers move it past
        ' whatever they consume.
        Dim i, j, l, pos As Int32
        ' While inQuotes is True every character is added to temp verbatim, including operators,
        ' parentheses, commas, spaces and letters that would otherwise start a function name.
        Dim inQuotes As Boolean

        ' index is not a local, so every nested resolveExpression call overwrites it. Each handler
        ' saves it here, sets it to 1 so the nested scan starts at the first character of its
        ' substring, and restores it afterwards.
        Dim prevIndex As Integer

        ' exprLen is read once. The scan runs from index through exprLen, and because handlers
        ' assign pos inside the loop, the Next step resumes from wherever they leave it: a handler
        ' that sets pos to its final ')' makes scanning continue with the character after it.
        Dim exprLen As Int32 = Len(expression)
        ch = ""
        temp = ""
        'start parsing
        For pos = index To exprLen
            'get characters one at a time
            ch = Mid(expression, pos, 1)

            ' Dispatch is on the single current character. Letters that can start a built-in name
            ' have their own Case. A letter whose following text matches no recognised name is
            ' appended to temp as plain operand text, so names such as abc still reach the operand
            ' path.
            Select Case ch
                Case "$"    'String$()
                    If inQuotes = False Then
                        ' $( opens a nested expression. The search from pos + 2 starts at depth 1,
                        ' adds one for each '(' and subtracts one for each ')', so only the ')'
                        ' that brings depth back to 0 matches. For $(a(b)) at pos 1 the inner '('
                        ' raises depth to 2, its ')' lowers it to 1, and the last ')' is the
                        ' match.
                        If UCase(Mid(expression, pos, 2)) = "$(" Then
                            ' colorOffset + pos - 1 turns the 1-based Mid position into the offset
                            ' passed to makeColor, shifted by where this expression sits in the
                            ' outer text. Only the '$' itself, length 1, is colored.
                            makeColor(colorOffset + pos - 1, 1, EntityColor_ReservedWord)
                            ' If the loop ends without a matching ')', tempval keeps this marker,
                            ' and the check after the loop then adds the '$' to the operand text.
                            tempval = "varValue"            'set a default value first
                            l = 1                           'number of '(' opened
                            For i = pos + 2 To Len(expression)
                                If Mid(expression, i, 1) = "(" Then l = l + 1
                                If Mid(expression, i, 1) = ")" Then l = l - 1
                                'find matching paranthesis
                                If Mid(expression, i, 1) = ")" And l = 0 Then
                                    Dim varNode As New formulaNode
                                    ' The argument is everything strictly between '(' and its
                                    ' match: it starts at pos + 2 and is i - (pos + 2) characters
                                    ' long, so $(ab) at pos 1 gives Mid(expression, 3, 2), which
                                    ' is ab. The nested colorOffset is pos + 1 + colorOffset,
                                    ' because the argument's first character sits at 1-based pos +
                                    ' 2.
                                    tempval = Mid(expression, pos + 2, i - (pos + 2))
                                    prevIndex = index
                                    index = 1
                                    'resolve expression
                                    tempval = resolveExpression(tempval, silent, pos + 1 + colorOffset).value
                                    ' An error value from the argument ends the whole call at
                                    ' once, returned in a new node. index is not restored on this
                                    ' path.
                                    If IsExpressionValueSetAsError(tempval) Then Return New formulaNode(tempval, False)
                                    ' Arguments are separated only after resolution, by splitting
                                    ' the resolved text on commas. Any comma in the resolved value
                                    ' therefore counts as another argument, and $() accepts
                                    ' exactly one.
                                    If UBound(Split(tempval, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("$(VARNAME):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                    End If
                                    index = prevIndex
                                    ' The node holds the character count of the resolved argument,
                                    ' as text, not the argument itself: an argument that resolves
                                    ' to abc gives 3.
                                    varNode.value = Len(tempval).ToString
                                    temp = ""
                                    ansNodeCol.Add(varNode)
                                    ' Moving pos onto the matching ')' makes the main loop's Next
                                    ' resume with the character after it.
                                    pos = i
                                    Exit For
                                End If

                            Next

                            ' tempval still holding the marker means no matching ')' was found, so
                            ' the '$' is kept as operand text.
                            If tempval = "varValue" Then temp = temp & ch  'variable incomplete
                        Else
                            temp = temp & ch
                        End If
                    Else : temp = temp & ch
                    End If

                Case """" 'string
                    ' A closing quote turns everything gathered since the opening quote into a
                    ' value node without passing it through dereference, so quoted text is stored
                    ' exactly as written. Any characters pending before the opening quote were
                    ' already refused below, so temp holds only the string's contents.
                    If inQuotes Then   'if in quote, save in string
                        Dim strNode As New formulaNode
                        strNode.value = temp
                        ansNodeCol.Add(strNode)
                        temp = ""
                        inQuotes = False
                        ' startOfStringIndex holds the position of the open quote while inQuotes
                        ' is True, and -1 while no string is open.
                        startOfStringIndex = -1
                    Else
                        ' A quote may open a string only when no operand text is pending. Text
                        ' such as ab"c reaches errPoint with UnTerminatedStringConstant, which
                        ' names that error in the returned node.
                        If temp = "" Then   'if not in quote, save oper
                            inQuotes = True
                            startOfStringIndex = pos
                        Else
                            errState = ErrorTypes.UnTerminatedStringConstant
                            GoTo errPoint
                        End If
                    End If
                Case "("    'open paranthesis
                    If inQuotes Then
                        temp = temp & ch
                    Else
                        ' rParanIndex stays -1 unless the loop finds the matching ')', and the
                        ' check after the loop uses that to detect a missing closing parenthesis.
                        Dim rParanIndex As Int32 = -1
                        ' index is set to the character after '(', which is where the search
                        ' starts, and the error messages below report index - 1 as the position of
                        ' the '(' itself.
                        index = pos + 1
                        ' Depth starts at 1 for the '(' at pos. Nested pairs raise and lower it,
                        ' so only the ')' that returns it to 0 closes this group.
                        Dim r As Int32 = 1
                        For i = index To exprLen
                            If Mid(expression, i, 1) = "(" Then r = r + 1
                            If Mid(expression, i, 1) = ")" Then r = r - 1
                            If Mid(expression, i, 1) = ")" And r = 0 Then
                                rParanIndex = i
                                prevIndex = index
                                index = 1
                                ' The group's contents, positions pos + 1 through rParanIndex - 1,
                                ' are evaluated by a nested call with index at 1 and colorOffset +
                                ' pos as their offset. The result enters the collection as one
                                ' node, which is how parentheses override pass order: for 2*(3+4)
                                ' the group is already 7 when the multiply pass runs.
                                Dim evalString As String = Mid(expression, pos + 1, rParanIndex - pos - 1)
                                Dim nodeExpr As formulaNode
                                nodeExpr = resolveExpression(evalString, silent, colorOffset + pos)

                                index = prevIndex
                                'evaluate from index to rParanIndex
                                'add to the collection

                                If nodeExpr Is Nothing Then GoTo errPoint
                                ' A group that failed with the generic ParseError message ends
                                ' this call too and returns that node. Any other error text is
                                ' kept as an ordinary value and goes on into the passes.
                                If nodeExpr.value = ErrorMessageFromErrorType(ErrorTypes.ParseError, silent, "", Nothing) Then Return nodeExpr
                                ansNodeCol.Add(nodeExpr)
                                ' i, pos and index all move to the closing ')'. The main loop
                                ' continues after it, and index records where the group ended.
                                i = rParanIndex : pos = i : index = pos : Exit For
                            End If
                        Next
                        ' No matching ')' exists before the end of the text.
                        If rParanIndex = -1 Then
                            ' Every error path stores Len(expression) + 3 in index, and this test,
                            ' like the one at errPoint, treats a value at or past Len + 2 as an
                            ' error already reported. index was set to pos + 1 just above, so here
                            ' it is at most Len + 1.
                            If index < Len(expression) + 2 Then
                                ' The popup appears only while the control is visible and
                                ' displaySyntaxError is still True. It is also skipped for text
                                ' that already contains the ParseError message or that is itself
                                ' an error value, so one error is not reported again by each
                                ' enclosing call.
                                If Me.Visible And displaySyntaxError = True Then
                                    Dim expressionIsError As Boolean = False
                                    If InStr(expression, ErrorMessageFromErrorType(ErrorTypes.ParseError, silent, "", Nothing)) > 0 Then
                                        expressionIsError = False
                                    Else
                                        expressionIsError = IsExpressionValueSetAsError(expression)
                                    End If
                                    isFormula_Valid = False
                                    If expressionIsError = False Then
                                        ' displaySyntaxError is cleared before the message box, so
                                        ' no further syntax popup appears from this or any other
                                        ' call while it stays False.
                                        displaySyntaxError = False
                                        If silent = False Then
                                            ' With index above 5 the message quotes the five
                                            ' characters ending at index - 1, the last of them
                                            ' being the '(' itself. When index is 5 or less, such
                                            ' as a '(' at the very start where index is 2, the
                                            ' shorter message without a quote is shown.
                                            If index > 5 Then
                                                MsgBox("Formula syntax error: No Closing ')' found for" & Chr(13) & _
                                               Mid(expression, index - 5, 5) & Chr(13) & "at position " & index - 1)
                                            Else
                                                MsgBox("Formula syntax error: No Closing ')' found for (" & Chr(13) & _
                                               "at position " & index - 1)
                                            End If
                                        End If
                                    End If
                                End If
                                index = Len(expression) + 3
                                Debugger.traceOut("Exit OUT-FormulaControl:resolveExpression")
                            End If
                            ' Len + 3 is past the Len + 2 threshold tested at errPoint, so
                            ' errPoint shows no second message for the same missing parenthesis.
                            ' It only returns the NoClosingParan error node that errState now
                            ' selects.
                            index = Len(expression) + 3
                            errState = ErrorTypes.NoClosingParan
                            GoTo errPoint

                        End If

                    End If
                Case ")"    'close paranthesis
                    If inQuotes Then
                        temp = temp & ch
                    Else
                        ' A ')' reached in this scan is an error only when scanning started at
                        ' position 1. When the scan started later, the ')' ends the scan, index
                        ' records where it stopped, and the nodes gathered so far are reduced and
                        ' returned.
                        If index = 1 Then
                            errState = ErrorTypes.NoOpeningParan
                            GoTo errPoint
                        Else : index = pos : Exit For
                        End If
                    End If
                Case "/", "*", "-", "+", "&", "=", ">", "<", "!"
                    If inQuotes Then
                        temp = temp & ch
                    Else
                        ' Two-character operators are folded into one token, and pos skips the
                        ' second character. == stays ==, =< and <= become <=, => and >= become >=,
                        ' and <> and != become <>. Any other operator stays one character long.
                        If Mid(expression, pos, 2) = "==" Then
                            ch = ch & "="
                            pos = pos + 1
                        ElseIf Mid(expression, pos, 2) = "<=" Or Mid(expression, pos, 2) = "=<" Then
                            ch = "<="
                            pos = pos + 1
                        ElseIf Mid(expression, pos, 2) = ">=" Or Mid(expression, pos, 2) = "=>" Then
                            ch = ">="
                            pos = pos + 1
                        ElseIf Mid(expression, pos, 2) = "<>" Or Mid(expression, pos, 2) = "!=" Then
                            ch = "<>"
                            pos = pos + 1
                        End If

                        ' A pending operand is pushed first, then the operator, so the collection
                        ' alternates value and operator nodes. The operand is stored as raw text
                        ' here; the reduction passes apply dereference when they read it.
                        If temp <> "" Then  'if operand was found b4,
                            'place it on formulanodecollection
                            'place operator on formulanodecollection
                            Dim opNode, operNode As New formulaNode
                            opNode.value = temp
                            ansNodeCol.Add(opNode)
                            temp = "" : operNode.operator = ch
                            ansNodeCol.Add(operNode)

                        Else
                            'place operator on formulanodecollection
                            '*****this is for negation operator which will fail*******
                            If ch = "-" And ansNodeCol.Count = 0 Then
                                ' A '-' with nothing collected yet starts a negative literal: for
                                ' -5 the minus goes into temp, and the operand text becomes -5
                                ' instead of producing an operator node.
                                temp = temp & ch
                            ElseIf ch = "-" Then
                                If ansNodeCol.Count > 0 Then
                                    ' After an operator node, '-' is also taken as the sign of the
                                    ' next operand, so 3*-2 gives the nodes 3, * and -2. After a
                                    ' value node, such as the result of a parenthesised group, it
                                    ' becomes a subtraction operator.
                                    If CType(ansNodeCol.Item(ansNodeCol.Count), formulaNode).operator <> "" Then
                                        temp = temp & ch
                                    Else
                                        Dim operNode As New formulaNode
                                        operNode.operator = ch
                                        ansNodeCol.Add(operNode)
                                    End If
                                End If
                            Else
                                ' Any other operator with no pending operand is accepted only
                                ' after an earlier node, such as a group result or a function
                                ' value. At the very start of the expression it sends the scan to
                                ' errPoint.
                                If ansNodeCol.Count > 0 Then
                                    Dim operNode As New formulaNode
                                    operNode.operator = ch
                                    ansNodeCol.Add(operNode)
                                ElseIf ansNodeCol.Count = 0 Then
                                    GoTo errPoint
                                End If
                            End If
                        End If
                    End If
                Case Chr(9), " "    'space and tabs are not allowed in operands
                    If inQuotes Then
                        temp = temp & ch
                    Else
                        ' Whitespace outside quotes ends an operand. The operand must pass
                        ' isFinite or begin with '$', otherwise the scan goes to errPoint.
                        ' Accepted text is passed through dereference before it is stored, and
                        ' whitespace with nothing pending is simply skipped.
                        If Trim(temp) <> "" Then
                            Dim strOpNode As New formulaNode
                            If isFinite(temp) = False And Strings.Left(temp, 1) <> "$" Then GoTo errPoint
                            strOpNode.value = dereference(temp)
                            ansNodeCol.Add(strOpNode)
                            temp = ""
                        End If
                    End If
                ' Semicolons and line breaks end a statement. The pending operand is checked and
                ' stored as for whitespace, then evaluateAllVariables receives the whole
                ' collection gathered so far; it is called once more after the scan ends.
                Case ";", Chr(13), Chr(10)
                    If inQuotes Then
                        temp = temp & ch
                    Else
                        If Trim(temp) <> "" Then
                            Dim strOpNode As New formulaNode
                            If isFinite(temp) = False And Strings.Left(temp, 1) <> "$" Then GoTo errPoint
                            strOpNode.value = dereference(temp)
                            ansNodeCol.Add(strOpNode)
                            temp = ""
                        End If
                        'start evaluating all variables mathematically
                        evaluateAllVariables(ansNodeCol)
                    End If
                Case "A", "a"
                    If inQuotes = False Then
                        ' AMPM() is matched case-insensitively over six characters. makeColor
                        ' covers the four letters, and pos + 5 puts pos on the final ')', so the
                        ' Next step continues after it. The value is AM when the local hour is 0
                        ' to 11 and PM otherwise.
                        If UCase(Mid(expression, pos, 6)) = "AMPM()" Then
                            makeColor(colorOffset + pos - 1, 4, EntityColor_ReservedWord)
                            Dim ampmNode As New formulaNode
                            ampmNode.value = If(Now.Hour < 12, "AM", "PM")
                            ansNodeCol.Add(ampmNode)
                            temp = ""
                            pos = pos + 5
                        Else
                            temp = temp & ch
                        End If
                    Else : temp = temp & ch
                    End If
                Case "V", "v"
                    If inQuotes = False Then
                        ' VBCRLF needs no parentheses. The six letters are colored, and the node
                        ' holds the carriage return and line feed pair, so a formula can put a
                        ' line break into its result.
                        If UCase(Mid(expression, pos, 6)) = "VBCRLF" Then
                            'vbCRlf()
                            makeColor(colorOffset + pos - 1, 6, EntityColor_ReservedWord)
                            Dim vbcrlfNode As New formulaNode
                            vbcrlfNode.value = vbCrLf
                            ansNodeCol.Add(vbcrlfNode)
                            temp = ""
                            pos = pos + 5
                        Else
                            temp = temp & ch
                        End If
                    Else : temp = temp & ch
                    End If
                Case "Y", "y"
                    If inQuotes = False Then
                        ' YEAR() gives the local year as text. The zero-argument functions below
                        ' share this pattern: the uppercased text is compared with the whole name
                        ' including (), only the letters are colored, and pos moves to the final
                        ' ')'. For YEAR() at pos 3, pos becomes 8 and scanning resumes at 9.
                        If UCase(Mid(expression, pos, 6)) = "YEAR()" Then
                            makeColor(colorOffset + pos - 1, 4, EntityColor_ReservedWord)
                            Dim tmpNode As New formulaNode
                            tmpNode.value = Now.Year.ToString
                            ansNodeCol.Add(tmpNode)
                            temp = ""
                            pos = pos + 5
                        Else
                            temp = temp & ch
                        End If
                    Else : temp = temp & ch
                    End If
                Case "D", "d"
                    If inQuotes = False Then
                        ' DATE() always uses the custom pattern MM/dd/yyyy, month first with
                        ' two-digit month and day. As in any .NET custom format, the '/' is
                        ' replaced by the current culture's date separator.
                        If UCase(Mid(expression, pos, 6)) = "DATE()" Then
                            'date()
                            makeColor(colorOffset + pos - 1, 4, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            newNode.value = Now.ToString("MM/dd/yyyy")
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 5
                        ElseIf UCase(Mid(expression, pos, 5)) = "DAY()" Then
                            'day()
                            makeColor(colorOffset + pos - 1, 3, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            ' DAY() gives the day of the month without padding, 1 to 31. It is
                            ' tested after DATE() and before DAY_2(); the five-character DAY()
                            ' test cannot match DAY_2() because their fourth characters differ.
                            newNode.value = Now.Day.ToString
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 4
                        ElseIf UCase(Mid(expression, pos, 7)) = "DAY_2()" Then
                            'day_2();
                            makeColor(colorOffset + pos - 1, 5, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            Dim dayno As Int32 = Now.Day
                            ' DAY_2() pads days below 10 with a leading zero, so the 5th gives 05
                            ' and the 25th stays 25.
                            If dayno < 10 Then
                                newNode.value = "0" & dayno.ToString
                            Else
                                newNode.value = dayno.ToString
                            End If
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 6
                        ElseIf UCase(Mid(expression, pos, 9)) = "DAYNAME()" Then
                            'dayName()
                            makeColor(colorOffset + pos - 1, 7, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            ' DAYNAME() uses the DayOfWeek enum name, which is the English name
                            ' such as Monday whatever the current culture.
                            newNode.value = Now.DayOfWeek.ToString
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 8

                        Else
                            temp = temp & ch
                        End If
                    Else : temp = temp & ch
                    End If
                Case "H", "h"
                    If inQuotes = False Then
                        If UCase(Mid(expression, pos, 6)) = "HOUR()" Then
                            'hour()
                            makeColor(colorOffset + pos - 1, 4, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            ' HOUR() converts the 24-hour clock to 12-hour form. (Hour + 11) Mod
                            ' 12 + 1 maps 0 to 12, 1 to 1, 12 to 12 and 13 to 1, so for any hour 0
                            ' to 23 the result is 1 to 12. HOUR12() below computes the same value.
                            Dim hour As Int32 = (Now.Hour + 11) Mod 12 + 1
                            newNode.value = hour.ToString
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 5
                        ElseIf UCase(Mid(expression, pos, 8)) = "HOUR_2()" Then
                            'hour_2();
                            makeColor(colorOffset + pos - 1, 6, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            Dim hourno As Int32 = (Now.Hour + 11) Mod 12 + 1
                            ' HOUR_2() pads the 12-hour value to two digits when it has one digit,
                            ' so 9 becomes 09 and 12 stays 12. HOUR12_2() below is computed the
                            ' same way.
                            If hourno.ToString.Length = 1 Then
                                newNode.value = "0" & hourno.ToString
                            Else
                                newNode.value = hourno.ToString
                            End If
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 7
                        ElseIf UCase(Mid(expression, pos, 8)) = "HOUR12()" Then
                            'hour12()
                            makeColor(colorOffset + pos - 1, 6, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            Dim hour As Int32 = (Now.Hour + 11) Mod 12 + 1
                            newNode.value = hour.ToString
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 7
                        ElseIf UCase(Mid(expression, pos, 10)) = "HOUR12_2()" Then
                            'hour12_2
                            makeColor(colorOffset + pos - 1, 8, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            Dim hourno As Int32 = (Now.Hour + 11) Mod 12 + 1
                            If hourno.ToString.Length = 1 Then
                                newNode.value = "0" & hourno.ToString
                            Else
                                newNode.value = hourno.ToString
                            End If
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 9
                        ElseIf UCase(Mid(expression, pos, 8)) = "HOUR24()" Then
                            'hour24()
                            makeColor(colorOffset + pos - 1, 6, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            ' HOUR24() is the 0 to 23 clock hour without padding. HOUR24_2() below
                            ' pads single digits, so hour 7 becomes 07.
                            newNode.value = Now.Hour.ToString
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 7
                        ElseIf UCase(Mid(expression, pos, 10)) = "HOUR24_2()" Then
                            'hour24_2
                            makeColor(colorOffset + pos - 1, 8, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            Dim hourno As Int32 = Now.Hour
                            If hourno.ToString.Length = 1 Then
                                newNode.value = "0" & hourno.ToString
                            Else
                                newNode.value = hourno.ToString
                            End If
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 9
                        Else
                            temp = temp & ch
                        End If
                    Else : temp = temp & ch
                    End If
                Case "S", "s"
                    If inQuotes = False Then
                        If UCase(Mid(expression, pos, 8)) = "SECOND()" Then
                            'second();
                            makeColor(colorOffset + pos - 1, 6, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            ' SECOND() is the current second, 0 to 59, without padding. SECOND_2()
                            ' below pads single digits, so 4 becomes 04.
                            newNode.value = Now.Second.ToString
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 7
                        ElseIf UCase(Mid(expression, pos, 10)) = "SECOND_2()" Then
                            'second_2();
                            makeColor(colorOffset + pos - 1, 8, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            Dim secNo As String = Now.Second.ToString
                            If secNo.Length = 1 Then
                                newNode.value = "0" & secNo
                            Else
                                newNode.value = secNo
                            End If
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 9
                        Else
                            temp = temp & ch
                        End If
                    Else : temp = temp & ch
                    End If
                Case "T", "t"
                    If inQuotes = False Then
                        ' T# is a two-character token whose value comes from maxRows. pos + 1
                        ' skips the '#', so scanning resumes after it.
                        If UCase(Mid(expression, pos, 2)) = "T#" Then
                            'total rows
                            makeColor(colorOffset + pos - 1, 2, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            newNode.value = maxRows
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 1
                        ElseIf UCase(Mid(expression, pos, 6)) = "TIME()" Then
                            'time();
                            makeColor(colorOffset + pos - 1, 4, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            ' TIME() uses ToShortTimeString, so its layout follows the current
                            ' culture's short time pattern.
                            newNode.value = TimeOfDay.ToShortTimeString
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 5
                            'Table.ROWS(1).Columns()
                        ElseIf UCase(Mid(expression, pos, 6)) = "TABLE(" Then
                            ' TABLE(id) reads the linked table whose LinkedDataID matches the
                            ' resolved id. It must be followed directly by .ROWS, .COLUMNS,
                            ' .FIELDNAME(row,name) or .FIELD(row,col). The same depth search used
                            ' for $( finds the ')' closing the id, and tableIndex is the marker
                            ' checked at tableJMP.
                            makeColor(colorOffset + pos - 1, 5, EntityColor_ReservedWord)
                            'read tableIndex
                            tempval = "tableIndex"
                            Dim x As Int32 = 1
                            For i = pos + 6 To Len(expression)
                                If Mid(expression, i, 1) = "(" Then x = x + 1
                                If Mid(expression, i, 1) = ")" Then x = x - 1
                                'find matching paranthesis
                                If Mid(expression, i, 1) = ")" And x = 0 Then
                                    Dim TableNode As New formulaNode
                                    ' For TABLE(2) at pos 1 the id starts at position 7 and is one
                                    ' character long. The nested call's colorOffset of pos + 5 +
                                    ' colorOffset lines its coloring up with that position.
                                    tempval = Mid(expression, pos + 6, i - (pos + 6))
                                    prevIndex = index
                                    index = 1
                                    'resolve expression
                                    tempval = resolveExpression(tempval, silent, pos + 5 + colorOffset).value
                                    If IsExpressionValueSetAsError(tempval) Then Return New formulaNode(tempval, False)
                                    If UBound(Split(tempval, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("TABLE(iIndex):" & _
                                                ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                    End If
                                    index = prevIndex
                                    'check if table is available
                                    If mLinkedDataSet Is Nothing Then
                                        TableNode.value = ErrorMessageFromErrorType(ErrorTypes.No_Data_Linked, silent, "", Nothing)
                                    Else
                                        'search for a Match
                                        Dim matchExist As String = ""
                                        ' matchExist ends as an empty string only when a matching
                                        ' entry that has a table ends the loop through Exit For.
                                        ' Otherwise it keeps the state set by the last entry
                                        ' examined: linkedDataTable is Nothing for a match without
                                        ' a table, NoMatch for a different id. Both ids are
                                        ' trimmed before comparing.
                                        Dim oLinkData As LinkedData
                                        For Each oLinkData In mLinkedDataSet.AllLinkedData
                                            If Trim(oLinkData.LinkedDataID) = Trim(tempval) Then
                                                If oLinkData.linkedDataTable Is Nothing Then
                                                    matchExist = "linkedDataTable is Nothing"
                                                Else : matchExist = ""
                                                    Exit For
                                                End If
                                            Else : matchExist = "NoMatch"
                                            End If
                                        Next
                                        ' Each failed lookup adds one error node, moves pos to the
                                        ' id's ')' and leaves the id loop through Exit For. At
                                        ' tableJMP tempval no longer holds the marker, so nothing
                                        ' more is appended and scanning resumes after the ')'.
                                        ' No_Linked_Tables is chosen when the set is empty or
                                        ' holds one entry without a table; Bad_Table_Index
                                        ' otherwise.
                                        If matchExist <> "" Then
                                            'check if there are any data available at all
                                            If mLinkedDataSet.AllLinkedData.Count = 0 Then
                                                TableNode.value = ErrorMessageFromErrorType(ErrorTypes.No_Linked_Tables, silent, "", Nothing)
                                                pos = i : temp = ""
                                                'add to the collection
                                                ansNodeCol.Add(TableNode)
                                                Exit For
                                            ElseIf mLinkedDataSet.AllLinkedData.Count = 1 And CType(mLinkedDataSet.AllLinkedData(1), LinkedData).linkedDataTable Is Nothing Then
                                                TableNode.value = ErrorMessageFromErrorType(ErrorTypes.No_Linked_Tables, silent, "", Nothing)
                                                pos = i : temp = ""
                                                'add to the collection
                                                ansNodeCol.Add(TableNode)
                                                Exit For
                                            ElseIf matchExist = "NoMatch" Then
                                                TableNode.value = ErrorMessageFromErrorType(ErrorTypes.Bad_Table_Index, silent, "", Nothing)
                                                pos = i : temp = ""
                                                'add to the collection
                                                ansNodeCol.Add(TableNode)
                                                Exit For
                                            Else
                                                TableNode.value = ErrorMessageFromErrorType(ErrorTypes.Bad_Table_Index, silent, "", Nothing)
                                                pos = i : temp = ""
                                                'add to the collection
                                                ansNodeCol.Add(TableNode)
                                                Exit For
                                            End If
                                        End If
                                    End If
                                    ' pos now points just past the id's ')', where a member name
                                    ' starting with a dot must follow.
                                    pos = i + 1
                                    If UCase(Mid(expression, pos, 5)) = ".ROWS" Then
                                        ' .ROWS gives the row count of the table that
                                        ' AllLinkedData returns for the id string. makeColor
                                        ' starts at colorOffset + pos without the usual - 1, which
                                        ' is the offset of the letter after the dot, and colors
                                        ' the four letters. pos + 4 lands on the final S, and Exit
                                        ' For ends the id loop.
                                        makeColor(colorOffset + pos, 4, EntityColor_ReservedWord)
                                        'it is rows
                                        pos = pos + 4
                                        Dim rowNode As New formulaNode
                                        rowNode.value = CType(mLinkedDataSet.AllLinkedData(tempval), LinkedData).linkedDataTable.Rows.Count.ToString
                                        ansNodeCol.Add(rowNode)
                                        temp = ""
                                        Exit For
                                    ElseIf UCase(Mid(expression, pos, 8)) = ".COLUMNS" Then
                                        ' .COLUMNS works like .ROWS, coloring seven letters and
                                        ' giving the column count of the same table.
                                        makeColor(colorOffset + pos, 7, EntityColor_ReservedWord)
                                        'it is columns
                                        pos = pos + 7
                                        Dim colNode As New formulaNode
                                        colNode.value = CType(mLinkedDataSet.AllLinkedData(tempval), LinkedData).linkedDataTable.Columns.Count.ToString
                                        ansNodeCol.Add(colNode)
                                        temp = ""
                                        Exit For
                                    ElseIf UCase(Mid(expression, pos, 11)) = ".FIELDNAME(" Then
                                        ' .FIELDNAME(row,name) reads one cell by 1-based row
                                        ' number and column name. Its argument list is found by
                                        ' the depth search from pos + 11 and resolved once as a
                                        ' whole. Any count other than exactly two values returns
                                        ' the Too_Many_Parameters message at once.
                                        makeColor(colorOffset + pos, 9, EntityColor_ReservedWord)
                                        'read fieldIndex
                                        Dim fieldnameval As String = "fieldIndex"
                                        x = 1
                                        For j = pos + 11 To Len(expression)
                                            If Mid(expression, j, 1) = "(" Then x = x + 1
                                            If Mid(expression, j, 1) = ")" Then x = x - 1
                                            'find matching paranthesis
                                            If Mid(expression, j, 1) = ")" And x = 0 Then
                                                Dim fieldNode As New formulaNode
                                                prevIndex = index
                                                index = 1
                                                fieldnameval = resolveExpression(Mid(expression, pos + 11, j - (pos + 11)), silent, colorOffset + pos + 10).value
                                                index = prevIndex
                                                If IsExpressionValueSetAsError(fieldnameval) Then Return New formulaNode(fieldnameval, False)
                                                If UBound(Split(fieldnameval, ",")) <> 1 Then
                                                    isFormula_Valid = False
                                                    Return New formulaNode("TABLE(iIndex).FIELDNAME(iRow,FieldName):" & _
                                                              ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                                End If
                                                Dim intRow As String
                                                Dim intField As String

                                                prevIndex = index
                                                index = 1
                                                ' The two pieces are split from the resolved text
                                                ' and each resolved again on its own with index at
                                                ' 1; a blank piece counts as 0. Errors from either
                                                ' piece are returned at once.
                                                intRow = Split(fieldnameval, ",")(0)
                                                If Trim(intRow) = "" Then intRow = "0"
                                                If UBound(Split(fieldnameval, ",")) = 0 Then
                                                    intField = "0"
                                                Else
                                                    intField = Split(fieldnameval, ",")(1)
                                                    If Trim(intField) = "" Then intField = "0"
                                                End If
                                                Dim fieldRow, fieldCol As String
                                                fieldRow = resolveExpression(intRow, silent).value
                                                If IsExpressionValueSetAsError(fieldRow) Then Return New formulaNode(fieldRow, False)
                                                index = 1
                                                fieldCol = resolveExpression(intField, silent).value
                                                If IsExpressionValueSetAsError(fieldCol) Then Return New formulaNode(fieldCol, False)
                                                index = prevIndex


                                                If mLinkedDataSet Is Nothing Then
                                                    fieldNode.value = ErrorMessageFromErrorType(ErrorTypes.No_Data_Linked, silent, "", Nothing)
                                                ElseIf CType(mLinkedDataSet.AllLinkedData(tempval), LinkedData).linkedDataTable.Columns.IndexOf(fieldCol) = -1 Then
                                                    fieldNode.value = ErrorMessageFromErrorType(ErrorTypes.FieldName_DoesNotExist, silent, "", Nothing)
                                                Else
                                                    If isFinite(fieldRow) Then
                                                        ' Columns.IndexOf gives the 0-based position of the
                                                        ' named column, or -1 when no column has that name,
                                                        ' a case already caught just above. Adding 1 makes
                                                        ' it 1-based to match the row, so a column at
                                                        ' position 0 becomes 1.
                                                        Dim fColInt As Int32 = CType(mLinkedDataSet.AllLinkedData(tempval), LinkedData).linkedDataTable.Columns.IndexOf(fieldCol) + 1
                                                        ' CType to Int32 rounds a fractional row, and halves
                                                        ' go to the even neighbour, so 2.5 becomes 2 and 3.5
                                                        ' becomes 4.
                                                        Dim fRowInt As Int32 = CType(fieldRow, Int32)
                                                        'rownum and colnum start from 1
                                                        With CType(mLinkedDataSet.AllLinkedData(tempval), LinkedData).linkedDataTable
                                                            If fColInt > 0 And fColInt <= .Columns.Count Then
                                                                ' Both numbers are range-checked as 1-based and then
                                                                ' reduced by 1 for the zero-based DataTable
                                                                ' indexers, so row 2 of a five-row table reads
                                                                ' .Rows(1). A DBNull cell gives an empty value, and
                                                                ' an out-of-range number is passed into its error
                                                                ' message.
                                                                If fRowInt > 0 And fRowInt <= .Rows.Count Then
                                                                    If .Rows(fRowInt - 1).IsNull(fColInt - 1) Then
                                                                        fieldNode.value = ""
                                                                    Else : fieldNode.value = .Rows(fRowInt - 1)(fColInt - 1)
                                                                    End If
                                                                Else : fieldNode.value = ErrorMessageFromErrorType(ErrorTypes.Row_Index_OutOfBounds, silent, CStr(fRowInt), Nothing)
                                                                End If
                                                            Else : fieldNode.value = ErrorMessageFromErrorType(ErrorTypes.Col_Index_OutOfBounds, silent, CStr(fColInt), Nothing)
                                                            End If
                                                        End With
                                                    Else : fieldNode.value = ErrorMessageFromErrorType(ErrorTypes.Bad_Field_Index, silent, fieldnameval, Nothing)
                                                    End If
                                                End If
                                                pos = j
                                                'add to the collection
                                                temp = ""
                                                ansNodeCol.Add(fieldNode)
                                                ' GoTo tableJMP leaves both the argument loop and
                                                ' the id loop at once, with pos on the ')' that
                                                ' closes the member's arguments.
                                                GoTo tableJMP
                                            End If
                                        Next
                                    ElseIf UCase(Mid(expression, pos, 7)) = ".FIELD(" Then
                                        ' .FIELD(row,col) is the numeric-column form of
                                        ' .FIELDNAME: fewer than two values gives
                                        ' Too_Few_Parameters, more than two gives
                                        ' Too_Many_Parameters. Both numbers must pass isFinite,
                                        ' are 1-based and are bounds-checked before the zero-based
                                        ' lookup, so TABLE(1).FIELD(2,3) reads .Rows(1) at column
                                        ' 2.
                                        makeColor(colorOffset + pos, 5, EntityColor_ReservedWord)
                                        'read fieldIndex
                                        Dim fieldnameval As String = "fieldIndex"
                                        x = 1
                                        For j = pos + 7 To Len(expression)
                                            If Mid(expression, j, 1) = "(" Then x = x + 1
                                            If Mid(expression, j, 1) = ")" Then x = x - 1
                                            'find matching paranthesis
                                            If Mid(expression, j, 1) = ")" And x = 0 Then
                                                Dim fieldNode As New formulaNode
                                                prevIndex = index
                                                index = 1
                                                fieldnameval = resolveExpression(Mid(expression, pos + 7, j - (pos + 7)), silent, colorOffset + pos + 6).value
                                                index = prevIndex
                                                If IsExpressionValueSetAsError(fieldnameval) Then Return New formulaNode(fieldnameval, False)
                                                If UBound(Split(fieldnameval, ",")) < 1 Then
                                                    isFormula_Valid = False
                                                    Return New formulaNode("TABLE(iIndex).FIELD(iRow,iCol):" & _
                                                               ErrorMessageFromErrorType(ErrorTypes.Too_Few_Parameters, silent, "", Nothing), False)
                                                End If
                                                If UBound(Split(fieldnameval, ",")) > 1 Then
                                                    isFormula_Valid = False
                                                    Return New formulaNode("TABLE(iIndex).FIELD(iRow,iCol):" & _
                                                            ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                                End If
                                                Dim intRow As String
                                                Dim intField As String

                                                prevIndex = index
                                                index = 1
                                                intRow = Split(fieldnameval, ",")(0)
                                                If Trim(intRow) = "" Then intRow = "0"
                                                If UBound(Split(fieldnameval, ",")) = 0 Then
                                                    intField = "0"
                                                Else
                                                    intField = Split(fieldnameval, ",")(1)
                                                    If Trim(intField) = "" Then intField = "0"
                                                End If
                                                Dim fieldRow, fieldCol As String
                                                fieldRow = resolveExpression(intRow, silent).value
                                                If IsExpressionValueSetAsError(fieldRow) Then Return New formulaNode(fieldRow, False)
                                                index = 1
                                                fieldCol = resolveExpression(intField, silent).value
                                                If IsExpressionValueSetAsError(fieldCol) Then Return New formulaNode(fieldCol, False)
                                                index = prevIndex


                                                If mLinkedDataSet Is Nothing Then
                                                    fieldNode.value = ErrorMessageFromErrorType(ErrorTypes.No_Data_Linked, silent, "", Nothing)
                                                ElseIf isFinite(fieldRow) And isFinite(fieldCol) Then
                                                    Dim fColInt As Int32 = CType(fieldCol, Int32)
                                                    Dim fRowInt As Int32 = CType(fieldRow, Int32)
                                                    'rownum and colnum start from 1
                                                    With CType(mLinkedDataSet.AllLinkedData(tempval), LinkedData).linkedDataTable
                                                        If fColInt > 0 And fColInt <= .Columns.Count Then
                                                            If fRowInt > 0 And fRowInt <= .Rows.Count Then
                                                                If .Rows(fRowInt - 1).IsNull(fColInt - 1) Then
                                                                    fieldNode.value = ""
                                                                Else : fieldNode.value = .Rows(fRowInt - 1)(fColInt - 1)
                                                                End If
                                                            Else : fieldNode.value = ErrorMessageFromErrorType(ErrorTypes.Row_Index_OutOfBounds, silent, CStr(fRowInt), Nothing)
                                                            End If
                                                        Else : fieldNode.value = ErrorMessageFromErrorType(ErrorTypes.Col_Index_OutOfBounds, silent, CStr(fColInt), Nothing)
                                                        End If
                                                    End With
                                                Else : fieldNode.value = ErrorMessageFromErrorType(ErrorTypes.Bad_Field_Index, silent, fieldnameval, Nothing)
                                                End If
                                                pos = j
                                                temp = ""
                                                'add to the collection
                                                ansNodeCol.Add(fieldNode)
                                                GoTo tableJMP
                                            End If
                                        Next
                                    Else
                                        ' Anything else after the id's ')' ends the whole call
                                        ' with an error node. A space or the end of the text gives
                                        ' Expected__Rows_Columns_Field_or_FieldName. Other text
                                        ' gives Unknown_TABLEMacro_, quoting up to seven
                                        ' characters from pos, with silent passed as False for
                                        ' that message.
                                        If Mid(expression, pos, 1) = " " Or Mid(expression, pos, 1) = "" Then
                                            temp = ""
                                            Dim expWNode As New formulaNode
                                            expWNode.value = ErrorMessageFromErrorType(ErrorTypes.Expected__Rows_Columns_Field_or_FieldName, silent, "", Nothing)
                                            Return expWNode
                                        Else
                                            temp = ""
                                            Dim expWNode As New formulaNode
                                            expWNode.value = ErrorMessageFromErrorType(ErrorTypes.Unknown_TABLEMacro_, False, Mid(expression, pos, 7), Nothing)
                                            Return expWNode
                                        End If
                                    End If

                                End If
                            Next
tableJMP:
                            ' Every exit from the id search arrives here. Only when tempval still
                            ' holds the tableIndex marker, meaning no ')' closed the id, is the T
                            ' kept as operand text.
                            If tempval = "tableIndex" Then  'variable incomplete
                                temp = temp & ch
                            End If
                        Else
                            temp = temp & ch
                        End If
                    Else : temp = temp & ch
                    End If
                Case "M", "m"   'Mod10(int), Month(), Month2(), MonthName(), Minute(), Minute_2(), Mid(sExp,iStart,iLen)
                    If inQuotes = False Then
                        If UCase(Mid(expression, pos, 6)) = "MOD10(" Then
                            ' MOD10(digits) computes a single check digit. The argument must
                            ' resolve to one value, and modValue is the marker for a missing ')'.
                            makeColor(colorOffset + pos - 1, 5, EntityColor_ReservedWord)
                            tempval = "modValue"
                            Dim x As Int32 = 1
                            For i = pos + 6 To Len(expression)
                                If Mid(expression, i, 1) = "(" Then x = x + 1
                                If Mid(expression, i, 1) = ")" Then x = x - 1
                                'find matching paranthesis
                                If Mid(expression, i, 1) = ")" And x = 0 Then
                                    Dim TableNode As New formulaNode
                                    tempval = Mid(expression, pos + 6, i - (pos + 6))
                                    prevIndex = index
                                    index = 1
                                    'resolve expression
                                    tempval = resolveExpression(tempval, silent, pos + 5 + colorOffset).value
                                    If IsExpressionValueSetAsError(tempval) Then Return New formulaNode(tempval, False)
                                    If UBound(Split(tempval, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("MOD10(int):" & _
                                                ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                    End If
                                    index = prevIndex
                                    'produce the check digit
                                    Dim s As String = tempval
                                    Dim tempStr As String = ""
                                    Dim tempLen As Int32 = Len(s)
                                    Dim IsNumber As Boolean = True
                                    Dim i1, i2, aryNum As Int32
                                    ' Any character outside codes 48 to 57, the digits 0 to 9,
                                    ' sets IsNumber to False, and the result is then the
                                    ' Bad_MOD10_Value message.
                                    For ix As Int32 = 1 To tempLen
                                        i2 = AscW(Mid(s, ix, 1))
                                        If i2 > 47 And i2 < 58 Then
                                            tempStr = tempStr & Mid(s, ix, 1)
                                        Else
                                            IsNumber = False
                                        End If
                                    Next
                                    If IsNumber = True Then
                                        ' Weights alternate 3 and 1 starting from the rightmost
                                        ' digit, because i1 = 4 - i1 flips 3 to 1 and back. The
                                        ' check digit raises the weighted sum to the next multiple
                                        ' of 10, or is 0 when it already is one. For 123: 3×3 +
                                        ' 2×1 + 1×3 = 14, 14 Mod 10 = 4, result 10 - 4 = 6. An
                                        ' empty value sums to 0 and gives 0.
                                        i1 = 3 : aryNum = 0 : tempLen = Len(s)
                                        For ix As Int32 = tempLen To 1 Step -1
                                            aryNum = aryNum + CInt(Val(Mid(s, ix, 1))) * i1
                                            i1 = 4 - i1
                                        Next
                                        i2 = aryNum Mod 10
                                        If i2 <> 0 Then
                                            i1 = 10 - i2
                                        Else
                                            i1 = 0
                                        End If
                                        TableNode.value = CStr(i1)
                                    Else : TableNode.value = ErrorMessageFromErrorType(ErrorTypes.Bad_MOD10_Value, silent, "", Nothing)
                                    End If
                                    temp = ""
                                    'add to the collection
                                    ansNodeCol.Add(TableNode)
                                    pos = i
                                    Exit For
                                End If
                            Next
                            If tempval = "modValue" Then temp = temp & ch
                        ElseIf UCase(Mid(expression, pos, 7)) = "MONTH()" Then
                            ' MONTH() gives the month number 1 to 12 without padding.
                            makeColor(colorOffset + pos - 1, 5, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            newNode.value = Now.Month.ToString
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 6
                        ElseIf UCase(Mid(expression, pos, 9)) = "MONTH_2()" Then
                            makeColor(colorOffset + pos - 1, 7, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            ' MONTH_2() pads single-digit months, so March gives 03 and November
                            ' stays 11.
                            Dim mNoStr As String = Now.Month.ToString
                            If mNoStr.Length = 1 Then
                                mNoStr = "0" & mNoStr
                            End If
                            newNode.value = mNoStr
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 8
                        ElseIf UCase(Mid(expression, pos, 11)) = "MONTHNAME()" Then
                            makeColor(colorOffset + pos - 1, 9, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            ' MONTHNAME() passes the month number to the Visual Basic MonthName
                            ' function, which returns the full month name in the current culture.
                            newNode.value = MonthName(Now.Month)
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 10

                        ElseIf UCase(Mid(expression, pos, 8)) = "MINUTE()" Then
                            ' MINUTE() gives the current minute, 0 to 59, without padding.
                            ' MINUTE_2() below pads single digits, so 7 becomes 07.
                            makeColor(colorOffset + pos - 1, 6, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            newNode.value = Now.Minute.ToString
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 7
                        ElseIf UCase(Mid(expression, pos, 10)) = "MINUTE_2()" Then
                            makeColor(colorOffset + pos - 1, 8, EntityColor_ReservedWord)
                            Dim newNode As New formulaNode
                            Dim minStr As String = Now.Minute.ToString
                            If minStr.Length = 1 Then
                                minStr = "0" & minStr
                            End If
                            newNode.value = minStr
                            ansNodeCol.Add(newNode)
                            temp = ""
                            pos = pos + 9
                        ElseIf UCase(Mid(expression, pos, 4)) = "MID(" Then
                            ' MID(text,start,len) takes up to three values from its resolved
                            ' argument list. A missing start defaults to 1 and a blank one to 0. A
                            ' missing or blank length becomes 0, which the positive-length check
                            ' below rejects, so the length must be given.
                            makeColor(colorOffset + pos - 1, 3, EntityColor_ReservedWord)
                            tempval = "midParameters"
                            Dim x As Int32 = 1
                            For i = pos + 4 To Len(expression)
                                If Mid(expression, i, 1) = "(" Then x = x + 1
                                If Mid(expression, i, 1) = ")" Then x = x - 1
                                'find matching paranthesis
                                If Mid(expression, i, 1) = ")" And x = 0 Then
                                    Dim midParam As New formulaNode
                                    prevIndex = index
                                    index = 1
                                    tempval = resolveExpression(Mid(expression, pos + 4, i - (pos + 4)), silent, colorOffset + pos + 3).value
                                    index = prevIndex
                                    If IsExpressionValueSetAsError(tempval) Then Return New formulaNode(tempval, False)
                                    If UBound(Split(tempval, ",")) > 2 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("MID(sExp,iStart,iLen):" & _
                                                ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                    End If

                                    'split into three parts
                                    Dim sExp, iStart, iLen As String

                                    sExp = Split(tempval, ",")(0)
                                    If Trim(sExp) = "" Then sExp = ""

                                    If UBound(Split(tempval, ",")) = 0 Then
                                        iStart = "1"
                                    Else
                                        iStart = Split(tempval, ",")(1)
                                        If Trim(iStart) = "" Then iStart = "0"
                                    End If
                                    If UBound(Split(tempval, ",")) <= 1 Then
                                        iLen = "0"
                                    Else
                                        iLen = Split(tempval, ",")(2)
                                        If Trim(iLen) = "" Then iLen = "0"
                                    End If
                                    Dim midStart, midExp, midLen As String
                                    prevIndex = index
                                    index = 1
                                    ' The three pieces are resolved again separately, each with
                                    ' index at 1, and an error from any of them is returned at
                                    ' once.
                                    midExp = resolveExpression(sExp, silent).value
                                    If IsExpressionValueSetAsError(midExp) Then Return New formulaNode(midExp, False)
                                    index = 1
                                    midStart = resolveExpression(iStart, silent).value
                                    If IsExpressionValueSetAsError(midStart) Then Return New formulaNode(midStart, False)
                                    index = 1
                                    midLen = resolveExpression(iLen, silent).value
                                    If IsExpressionValueSetAsError(midLen) Then Return New formulaNode(midLen, False)
                                    index = prevIndex

                                    ' Checks run in a fixed order: start numeric, length numeric,
                                    ' start above 0, length above 0, start within the text; the
                                    ' first that fails picks the error. When all pass, Mid returns
                                    ' at most len characters, so abcdef with 5 and 10 gives ef,
                                    ' and with 2 and 3 gives bcd.
                                    If isFinite(midStart) = False Then
                                        midParam.value = ErrorMessageFromErrorType(ErrorTypes.MID_StartIndex_NotNumeric, silent, "", Nothing)
                                    ElseIf isFinite(midLen) = False Then
                                        midParam.value = ErrorMessageFromErrorType(ErrorTypes.MID_LengthIndex_NotNumeric, silent, "", Nothing)
                                    ElseIf CType(midStart, Int32) <= 0 Then
                                        midParam.value = ErrorMessageFromErrorType(ErrorTypes.MID_StartIndex_NotPositive, silent, "", Nothing)
                                    ElseIf CType(midLen, Int32) <= 0 Then
                                        midParam.value = ErrorMessageFromErrorType(ErrorTypes.MID_LengthIndex_NotPositive, silent, "", Nothing)
                                    ElseIf Len(midExp) < CType(midStart, Int32) Then
                                        midParam.value = ErrorMessageFromErrorType(ErrorTypes.MID_StartIndex_OutOfBounds, silent, "", Nothing)
                                    Else
                                        midParam.value = Mid(midExp, CType(midStart, Int32), CType(midLen, Int32))
                                    End If
                                    temp = ""
                                    'add to the collection
                                    ansNodeCol.Add(midParam)
                                    pos = i
                                    Exit For
                                End If
                            Next
                            If tempval = "midParameters" Then temp = temp & ch
                        Else
                            temp = temp & ch
                        End If
                    Else : temp = temp & ch
                    End If
                Case "N", "n"   'number("123.4345",2,TRUE"parenNeg),
                    If inQuotes = False Then
                        If UCase(Mid(expression, pos, 7)) = "NUMBER(" Then
                            'number;
                            makeColor(colorOffset + pos - 1, 6, EntityColor_ReservedWord)
                            ' NUMBER formats a numeric value with the Visual Basic FormatNumber
                            ' function. numberParameters is the marker for a missing ')'.
                            Dim sExp As String = "numberParameters"
                            Dim x As Int32 = 1
                            For i = pos + 7 To Len(expression)
                                If Mid(expression, i, 1) = "(" Then x = x + 1
                                If Mid(expression, i, 1) = ")" Then x = x - 1
                                'find matching paranthesis
                                If Mid(expression, i, 1) = ")" And x = 0 Then
                                    Dim fieldNameNode As New formulaNode
                                    prevIndex = index
                                    index = 1
                                    sExp = resolveExpression(Mid(expression, pos + 7, i - (pos + 7)), silent, colorOffset + pos + 6).value
                                    If IsExpressionValueSetAsError(sExp) Then Return New formulaNode(sExp, False)
                                    If UBound(Split(sExp, ",")) > 3 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("NUMBER(sExp,[sDec],[bParenNeg],[bGroup]):" & _
                                                ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                    End If
                                    ' sNum holds the first argument, which is the number
                                    ' itself. sDec holds the decimal places, default -1.
                                    ' bParenNeg holds the third argument, used below to choose
                                    ' parentheses for negative numbers, default FALSE. bGroup
                                    ' holds the fourth, digit grouping, default TRUE.
                                    Dim sNum, sDec, bParenNeg, bGroup As String
                                    sNum = Split(sExp, ",")(0)
                                    If Trim(sNum) = "" Then sNum = "0"

                                    If UBound(Split(sExp, ",")) = 0 Then
                                        sDec = "-1"
                                    Else
                                        sDec = Split(sExp, ",")(1)
                                        If Trim(sDec) = "" Then sDec = "-1"
                                    End If
                                    If UBound(Split(sExp, ",")) <= 1 Then
                                        bParenNeg = "FALSE"
                                    Else
                                        ' The two flag pieces are uppercased before being resolved
                                        ' again, so true, True and TRUE all compare equal to TRUE
                                        ' below.
                                        bParenNeg = UCase(Split(sExp, ",")(2))
                                        If Trim(bParenNeg) = "" Then bParenNeg = "FALSE"
                                    End If

                                    If UBound(Split(sExp, ",")) <= 2 Then
                                        bGroup = "TRUE"
                                    Else
                                        bGroup = UCase(Split(sExp, ",")(3))
                                        If Trim(bGroup) = "" Then bGroup = "TRUE"
                                    End If
                                    Dim formatNumString, formatNumPlace, formatNumParenNeg, formatNumGroup As String
                                    ' Each of the four pieces is resolved alone with index at 1.
                                    ' prevIndex still holds the value saved before the argument
                                    ' list was resolved, and it is restored after the last piece.
                                    index = 1
                                    formatNumString = resolveExpression(sNum, silent).value
                                    If IsExpressionValueSetAsError(formatNumString) Then Return New formulaNode(formatNumString, False)
                                    index = 1
                                    formatNumPlace = resolveExpression(sDec, silent).value
                                    If IsExpressionValueSetAsError(formatNumPlace) Then Return New formulaNode(formatNumPlace, False)
                                    index = 1
                                    formatNumParenNeg = resolveExpression(bParenNeg, silent).value
                                    If IsExpressionValueSetAsError(formatNumParenNeg) Then Return New formulaNode(formatNumParenNeg, False)
                                    index = 1
                                    formatNumGroup = resolveExpression(bGroup, silent).value
                                    If IsExpressionValueSetAsError(formatNumGroup) Then Return New formulaNode(formatNumGroup, False)
                                    index = prevIndex

                                    If isFinite(formatNumString) Then
                                        If isFinite(formatNumPlace) Then
                                            ' More than 99 decimal places is clamped to 99. The
                                            ' value -1 is passed on to FormatNumber, which takes
                                            ' it as the regional default; any other negative count
                                            ' gives an error.
                                            If CType(formatNumPlace, Int32) > 99 Then formatNumPlace = "99"
                                            If CType(formatNumPlace, Int32) < 0 And CType(formatNumPlace, Int32) <> -1 Then
                                                fieldNameNode.value = ErrorMessageFromErrorType(ErrorTypes.NUMBER_DecimalPlaces_Negative, silent, "", Nothing)
                                            Else
                                                ' Each flag must be TRUE, 1, FALSE or 0; anything
                                                ' else gives a NotBoolean error. The leading-zero
                                                ' setting is left at TriState.UseDefault. With value
                                                ' -1234.5, 2 places and parentheses on, the result
                                                ' is (1,234.50) in a culture that groups digits with
                                                ' commas and uses a point for decimals.
                                                If formatNumParenNeg = "TRUE" Or formatNumParenNeg = "1" Or formatNumParenNeg = "FALSE" Or formatNumParenNeg = "0" Then
                                                    If formatNumGroup = "TRUE" Or formatNumGroup = "1" Or formatNumGroup = "FALSE" Or formatNumGroup = "0" Then
                                                        Dim groupState As TriState
                                                        Dim parenNegState As TriState
                                                        If formatNumGroup = "TRUE" Or formatNumGroup = "1" Then groupState = TriState.True Else groupState = TriState.False
                                                        If formatNumParenNeg = "TRUE" Or formatNumParenNeg = "1" Then parenNegState = TriState.True Else parenNegState = TriState.False
                                                        fieldNameNode.value = FormatNumber(formatNumString, CType(formatNumPlace, Int32), TriState.UseDefault, parenNegState, groupState)
                                                    Else
                                                        fieldNameNode.value = ErrorMessageFromErrorType(ErrorTypes.NUMBER_GroupDigits_NotBoolean, silent, "", Nothing)
                                                    End If
                                                Else
                                                    fieldNameNode.value = ErrorMessageFromErrorType(ErrorTypes.NUMBER_UseParenForNeg_NotBoolean, silent, "", Nothing)
                                                End If
                                            End If
                                        Else
                                            fieldNameNode.value = ErrorMessageFromErrorType(ErrorTypes.NUMBER_DecimalPlaces_NotNumeric, silent, "", Nothing)
                                        End If
                                    Else
                                        fieldNameNode.value = ErrorMessageFromErrorType(ErrorTypes.NUMBER_Expression_NotNumeric, silent, "", Nothing)
                                    End If

                                    temp = ""
                                    'add to the collection
                                    ansNodeCol.Add(fieldNameNode)
                                    pos = i
                                    Exit For
                                End If
                            Next
                            If sExp = "numberParameters" Then temp = temp & ch
                        Else
                            temp = temp & ch
                        End If
                    Else : temp = temp & ch
                    End If
                Case "L", "l"
                    If inQuotes = False Then
                        If UCase(Mid(expression, pos, 2)) = "L#" Then
                            'location#
                            makeColor(colorOffset + pos - 1, 2, EntityColor_ReservedWord)
                            Dim locNode As New formulaNode
                            ' L# takes its value from labelNumber, and pos + 1 skips the '#'.
                            locNode.value = labelNumber
                            ansNodeCol.Add(locNode)
                            temp = ""
                            pos = pos + 1
                        ElseIf UCase(Mid(expression, pos, 4)) = "LEN(" Then
                            ' LEN(text) gives the character count of its single resolved argument,
                            ' as text, so a value abc gives 3. lenValue is the marker for a
                            ' missing ')'.
                            makeColor(colorOffset + pos - 1, 3, EntityColor_ReservedWord)
                            'Len() _variable start here
                            Dim sExp As String = "lenValue"
                            Dim x As Int32 = 1
                            For i = pos + 4 To Len(expression)
                                If Mid(expression, i, 1) = "(" Then x = x + 1
                                If Mid(expression, i, 1) = ")" Then x = x - 1
                                'find matching paranthesis
                                If Mid(expression, i, 1) = ")" And x = 0 Then
                                    Dim lenNode As New formulaNode
                                    sExp = Mid(expression, pos + 4, i - (pos + 4))
                                    prevIndex = index
                                    index = 1
                                    'resolve expression


                                    sExp = resolveExpression(sExp, silent, colorOffset + pos + 3).value
                                    If IsExpressionValueSetAsError(sExp) Then Return New formulaNode(sExp, False)
                                    If UBound(Split(sExp, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("LEN(sExp):" & _
                                                ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                    End If
                                    index = prevIndex
                                    lenNode.value = Len(sExp).ToString

                                    temp = ""
                                    'add to the collection
                                    ansNodeCol.Add(lenNode)
                                    pos = i

                                    Exit For
                                End If
                            Next
                            If sExp = "lenValue" Then temp = temp & ch
                        ElseIf UCase(Mid(expression, pos, 11)) = "LABELFIELD(" Then
                            ' LABELFIELD(n or name) reads the Value of one entry in
                            ' canvas.LabelFields. The single argument is resolved as usual, and
                            ' LABELFIELD is the marker string for a missing ')'.
                            makeColor(colorOffset + pos - 1, 10, EntityColor_ReservedWord)

                            Dim sExp As String = "LABELFIELD"
                            Dim x As Int32 = 1
                            For i = pos + 11 To Len(expression)
                                If Mid(expression, i, 1) = "(" Then x = x + 1
                                If Mid(expression, i, 1) = ")" Then x = x - 1
                                'find matching paranthesis
                                If Mid(expression, i, 1) = ")" And x = 0 Then
                                    Dim lflNode As New formulaNode
                                    sExp = Mid(expression, pos + 11, i - (pos + 11))
                                    prevIndex = index
                                    index = 1
                                    'resolve expression
                                    sExp = resolveExpression(sExp, silent, colorOffset + pos + 10).value
                                    If IsExpressionValueSetAsError(sExp) Then Return New formulaNode(sExp, False)
                                    If UBound(Split(sExp, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("LABELFIELD(sExp):" & _
                                                ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                    End If
                                    index = prevIndex
                                    Dim indexField As Integer
                                    ' A value that parses as Int32 is a 1-based index checked
                                    ' against FieldCount. Anything else is looked up by its
                                    ' trimmed name, where -1 means no such field; a found position
                                    ' gets 1 added, so both paths leave indexField 1-based and the
                                    ' lookup below subtracts 1: a name at position 0 reads
                                    ' LabelFields(0).
                                    If Not Int32.TryParse(sExp, indexField) Then
                                        'check the name
                                        indexField = canvas.LabelFields.getIndexFromName(Trim(sExp))
                                        If indexField = -1 Then
                                            isFormula_Valid = False
                                            Return New formulaNode("LABELFIELD(" & sExp & "):" & _
                                                    ErrorMessageFromErrorType(ErrorTypes.Bad_LabelField_Index, silent, "", canvas), False)
                                        Else : indexField += 1
                                        End If
                                    ElseIf indexField > canvas.LabelFields.FieldCount Or indexField < 1 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("LABELFIELD(sExp):" & _
                                                ErrorMessageFromErrorType(ErrorTypes.LabelField_Index_OutOfBounds, silent, "", canvas), False)
                                    End If
                                    lflNode.value = canvas.LabelFields(indexField - 1).Value
                                    temp = ""
                                    'add to the collection
                                    ansNodeCol.Add(lflNode)
                                    pos = i

                                    Exit For
                                End If
                            Next
                            If sExp = "LABELFIELD" Then temp = temp & ch
                        ElseIf UCase(Mid(expression, pos, 5)) = "LEFT(" Then
                            ' LEFT(text,len) returns the first len characters through
                            ' Strings.Left. A missing or blank len becomes 0 and is rejected as
                            ' not positive, and a len beyond the text returns the whole text, so
                            ' abc with 5 gives abc.
                            makeColor(colorOffset + pos - 1, 4, EntityColor_ReservedWord)
                            Dim sExp As String = "leftParameters"
                            Dim x As Int32 = 1
                            For i = pos + 5 To Len(expression)
                                If Mid(expression, i, 1) = "(" Then x = x + 1
                                If Mid(expression, i, 1) = ")" Then x = x - 1
                                'find matching paranthesis
                                If Mid(expression, i, 1) = ")" And x = 0 Then
                                    Dim LeftParNode As New formulaNode
                                    prevIndex = index
                                    index = 1
                                    sExp = resolveExpression(Mid(expression, pos + 5, i - (pos + 5)), silent, colorOffset + pos + 4).value
                                    If IsExpressionValueSetAsError(sExp) Then Return New formulaNode(sExp, False)
                                    If UBound(Split(sExp, ",")) > 1 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("LEFT(sExp,iLen):" & _
                                                ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                    End If

                                    'split into two parts
                                    Dim sExpr, iLen As String

                                    sExpr = Split(sExp, ",")(0)
                                    If Trim(sExpr) = "" Then sExpr = ""

                                    If UBound(Split(sExp, ",")) = 0 Then
                                        iLen = "0"
                                    Else
                                        iLen = Split(sExp, ",")(1)
                                        If Trim(iLen) = "" Then iLen = "0"
                                    End If
                                    Dim leftExpr, leftLen As String
                                    index = 1
                                    leftExpr = resolveExpression(sExpr, silent).value
                                    If IsExpressionValueSetAsError(leftExpr) Then Return New formulaNode(leftExpr, False)
                                    index = 1
                                    leftLen = resolveExpression(iLen, silent).value

                                    If IsExpressionValueSetAsError(leftLen) Then Return New formulaNode(leftLen, False)
                                    index = prevIndex

                                    If isFinite(leftLen) = False Then
                                        LeftParNode.value = ErrorMessageFromErrorType(ErrorTypes.LEFT_Length_NotNumeric, silent, "", Nothing)
                                    ElseIf CType(leftLen, Int32) <= 0 Then
                                        LeftParNode.value = ErrorMessageFromErrorType(ErrorTypes.LEFT_Length_NotPositive, silent, "", Nothing)
                                    Else
                                        LeftParNode.value = Strings.Left(leftExpr, CType(leftLen, Int32))
                                    End If
                                    temp = ""
                                    'add to the collection
                                    ansNodeCol.Add(LeftParNode)
                                    pos = i
                                    Exit For
                                End If
                            Next
                            If sExp = "leftParameters" Then temp = temp & ch
                        Else
                            temp = temp & ch
                        End If
                    Else : temp = temp & ch
                    End If
                Case "F", "f"   'Fieldname("Field1"), Field("Field1")
                    If inQuotes = False Then
                        If UCase(Mid(expression, pos, 10)) = "FIELDNAME(" Then
                            'FieldName;
                            makeColor(colorOffset + pos - 1, 9, EntityColor_ReservedWord)
                            ' FIELDNAME(name) reads, from the first linked table, the named column
                            ' in the row numbered by labelNumber. With no linked entries, or one
                            ' entry without a table, it adds a No_Linked_Tables node. Exit For
                            ' then leaves the main character loop, so the rest of the text is not
                            ' scanned and the passes run on the nodes gathered so far.
                            If mLinkedDataSet.AllLinkedData.Count = 0 Then
                                Dim noLink As New formulaNode(ErrorMessageFromErrorType(ErrorTypes.No_Linked_Tables, silent, "", Nothing), False)
                                'add to the collection
                                temp = ""
                                ansNodeCol.Add(noLink)
                                Exit For
                            ElseIf mLinkedDataSet.AllLinkedData.Count = 1 And CType(mLinkedDataSet.AllLinkedData(1), LinkedData).linkedDataTable Is Nothing Then
                                Dim noLink As New formulaNode(ErrorMessageFromErrorType(ErrorTypes.No_Linked_Tables, silent, "", Nothing), False)
                                'add to the collection
                                temp = ""
                                ansNodeCol.Add(noLink)
                                Exit For
                            End If
                            ' tempNdex fixes the lookup to AllLinkedData(1), the same entry the
                            ' checks above test. ColIndex holds the marker colIndex until a
                            ' matching ')' is found.
                            Dim tempNdex As Integer = 1
                            Dim ColIndex As String = "colIndex"
                            Dim labelIndex As String
                            Dim x As Int32 = 1
                            For i = pos + 10 To Len(expression)
                                If Mid(expression, i, 1) = "(" Then x = x + 1
                                If Mid(expression, i, 1) = ")" Then x = x - 1
                                'find matching paranthesis
                                If Mid(expression, i, 1) = ")" And x = 0 Then
                                    Dim fieldNameNode As New formulaNode
                                    prevIndex = index
                                    index = 1
                                    ColIndex = resolveExpression(Mid(expression, pos + 10, i - (pos + 10)), silent, colorOffset + pos + 9).value
                                    index = 1
                                    labelIndex = labelNumber
                                    index = prevIndex
                                    If IsExpressionValueSetAsError(ColIndex) Then Return New formulaNode(ColIndex, False)
                                    If UBound(Split(ColIndex, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("FIELDNAME(fieldname):" & _
                                                ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                    End If

                                    If mLinkedDataSet Is Nothing Then
                                        fieldNameNode.value = ErrorMessageFromErrorType(ErrorTypes.No_Data_Linked, silent, "", Nothing)
                                    ElseIf CType(mLinkedDataSet.AllLinkedData(tempNdex), LinkedData).linkedDataTable.Columns.IndexOf(ColIndex) = -1 Then
                                        fieldNameNode.value = ErrorMessageFromErrorType(ErrorTypes.FieldName_DoesNotExist, silent, "", Nothing)
                                    Else
                                        ' labelIndex must pass isFinite. The column position from
                                        ' IndexOf is made 1-based like the row, both are
                                        ' bounds-checked, and a DBNull cell gives an empty value.
                                        ' For label 3 and a column at position 0, the cell read is
                                        ' .Rows(2) at column 0.
                                        If isFinite(labelIndex) Then
                                            Dim fieldIndex As Int32 = CType(mLinkedDataSet.AllLinkedData(tempNdex), LinkedData).linkedDataTable.Columns.IndexOf(ColIndex) + 1
                                            Dim rowIndex As Int32 = CType(labelIndex, Int32)
                                            With CType(mLinkedDataSet.AllLinkedData(tempNdex), LinkedData).linkedDataTable
                                                If fieldIndex > 0 And fieldIndex <= .Columns.Count Then
                                                    If rowIndex > 0 And rowIndex <= .Rows.Count Then
                                                        If .Rows(rowIndex - 1).IsNull(fieldIndex - 1) Then
                                                            fieldNameNode.value = ""
                                                        Else : fieldNameNode.value = .Rows(rowIndex - 1)(fieldIndex - 1)
                                                        End If
                                                    Else : fieldNameNode.value = ErrorMessageFromErrorType(ErrorTypes.Row_Index_OutOfBounds, silent, "", Nothing)
                                                    End If
                                                Else : fieldNameNode.value = ErrorMessageFromErrorType(ErrorTypes.Col_Index_OutOfBounds, silent, "", Nothing)
                                                End If
                                            End With
                                        Else : fieldNameNode.value = ErrorMessageFromErrorType(ErrorTypes.Bad_Field_Index, silent, "", Nothing)
                                        End If
                                    End If

                                    pos = i
                                    'add to the collection
                                    temp = ""
                                    ansNodeCol.Add(fieldNameNode)
                                    Exit For
                                End If

                            Next
                            If ColIndex = "colIndex" Then temp = temp & ch
                        ElseIf UCase(Mid(expression, pos, 6)) = "FIELD(" Then
                            'Field()
                            If pos > 5 AndAlso UCase(Mid(expression, pos - 5, 11)) = "LABELFIELD(" Then
                                ' The F of FIELD( inside LABELFIELD( sits five characters after
                                ' the L, which the eleven-character test from pos - 5 detects.
                                ' That can happen when the L branch found no matching ')' and let
                                ' the letters through as text. Continue For goes to the next
                                ' character without adding the F to temp.
                                Continue For
                            End If
                            ' FIELD(col) is the numeric form of FIELDNAME(): the same linked-data
                            ' checks with Exit For on failure, a single argument taken as a
                            ' 1-based column number, and the row again from labelNumber, all read
                            ' from AllLinkedData(1).
                            makeColor(colorOffset + pos - 1, 5, EntityColor_ReservedWord)
                            If mLinkedDataSet.AllLinkedData.Count = 0 Then
                                Dim noLink As New formulaNode(ErrorMessageFromErrorType(ErrorTypes.No_Linked_Tables, silent, "", Nothing), False)
                                'add to the collection
                                temp = ""
                                ansNodeCol.Add(noLink)
                                Exit For
                            ElseIf mLinkedDataSet.AllLinkedData.Count = 1 And CType(mLinkedDataSet.AllLinkedData(1), LinkedData).linkedDataTable Is Nothing Then
                                Dim noLink As New formulaNode(ErrorMessageFromErrorType(ErrorTypes.No_Linked_Tables, silent, "", Nothing), False)
                                'add to the collection
                                temp = ""
                                ansNodeCol.Add(noLink)
                                Exit For
                            End If

                            'read field name if any
                            Dim ColIndex As String = "colIndex"
                            Dim labelIndex As String
                            Dim x As Int32 = 1
                            For i = pos + 6 To Len(expression)
                                If Mid(expression, i, 1) = "(" Then x = x + 1
                                If Mid(expression, i, 1) = ")" Then x = x - 1
                                'find matching paranthesis
                                If Mid(expression, i, 1) = ")" And x = 0 Then
                                    Dim fieldNameNode As New formulaNode
                                    prevIndex = index
                                    index = 1
                                    ColIndex = resolveExpression(Mid(expression, pos + 6, i - (pos + 6)), silent, colorOffset + pos + 5).value
                                    labelIndex = labelNumber
                                    index = prevIndex
                                    If IsExpressionValueSetAsError(ColIndex) Then Return New formulaNode(ColIndex, False)
                                    If UBound(Split(ColIndex, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("FIELD(iCol):" & _
                                                ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                    End If
                                    If mLinkedDataSet Is Nothing Then
                                        fieldNameNode.value = ErrorMessageFromErrorType(ErrorTypes.No_Data_Linked, silent, "", Nothing)
                                    ElseIf isFinite(labelIndex) And isFinite(ColIndex) Then
                                        ' For FIELD(2) with label number 4, after both range
                                        ' checks pass, the cell read is .Rows(3) at column 1.
                                        Dim fieldIndex As Int32 = CType(ColIndex, Int32)
                                        Dim rowIndex As Int32 = CType(labelIndex, Int32)
                                        With CType(mLinkedDataSet.AllLinkedData(1), LinkedData).linkedDataTable
                                            If fieldIndex > 0 And fieldIndex <= .Columns.Count Then
                                                If rowIndex > 0 And rowIndex <= .Rows.Count Then
                                                    If .Rows(rowIndex - 1).IsNull(fieldIndex - 1) Then
                                                        fieldNameNode.value = ""
                                                    Else : fieldNameNode.value = .Rows(rowIndex - 1)(fieldIndex - 1)
                                                    End If
                                                Else : fieldNameNode.value = ErrorMessageFromErrorType(ErrorTypes.Row_Index_OutOfBounds, silent, "", Nothing)
                                                End If
                                            Else : fieldNameNode.value = ErrorMessageFromErrorType(ErrorTypes.Col_Index_OutOfBounds, silent, "", Nothing)
                                            End If
                                        End With
                                    Else : fieldNameNode.value = ErrorMessageFromErrorType(ErrorTypes.Bad_Field_Index, silent, "", Nothing)
                                    End If

                                    pos = i
                                    'add to the collection
                                    temp = ""
                                    ansNodeCol.Add(fieldNameNode)
                                    Exit For
                                End If
                            Next
                            If ColIndex = "colIndex" Then temp = temp & ch
                        Else
                            temp = temp & ch
                        End If
                    Else : temp = temp & ch
                    End If
                Case "B", "b"
                    If inQuotes = False Then
                        ' BASE4(n,[offset]) writes n in base 4 and turns each digit into a
                        ' character by adding the offset to it, 48 by default, which gives the
                        ' digit characters themselves. base4Value is the marker for a missing ')'.
                        If UCase(Mid(expression, pos, 6)) = "BASE4(" Then
                            makeColor(colorOffset + pos - 1, 5, EntityColor_ReservedWord)
                            tempval = "base4Value"
                            Dim x As Int32 = 1
                            For i = pos + 6 To Len(expression)
                                If Mid(expression, i, 1) = "(" Then x = x + 1
                                If Mid(expression, i, 1) = ")" Then x = x - 1
                                'find matching paranthesis
                                If Mid(expression, i, 1) = ")" And x = 0 Then
                                    Dim BaseNode As New formulaNode
                                    tempval = Mid(expression, pos + 6, i - (pos + 6))
                                    prevIndex = index
                                    index = 1
                                    'resolve expression
                                    tempval = resolveExpression(tempval, silent, pos + 5 + colorOffset).value
                                    If IsExpressionValueSetAsError(tempval) Then Return New formulaNode(tempval, False)
                                    If UBound(Split(tempval, ",")) > 1 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("BASE4(int,[ascii offset(48)]):" & _
                                                ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                    End If
                                    Dim baseExpr, asciiOffset As String
                                    baseExpr = Split(tempval, ",")(0)
                                    If Trim(baseExpr) = "" Then baseExpr = "0"
                                    If UBound(Split(tempval, ",")) = 0 Then
                                        asciiOffset = "48"
                                    Else
                                        asciiOffset = Split(tempval, ",")(1)
                                        If Trim(asciiOffset) = "" Then asciiOffset = "48"
                                    End If
                                    index = 1
                                    baseExpr = resolveExpression(baseExpr, silent).value
                                    If IsExpressionValueSetAsError(baseExpr) Then Return New formulaNode(baseExpr, False)
                                    index = 1
                                    asciiOffset = resolveExpression(asciiOffset, silent).value
                                    If IsExpressionValueSetAsError(asciiOffset) Then Return New formulaNode(asciiOffset, False)

                                    index = prevIndex

                                    If isFinite(baseExpr) Then
                                        If isFinite(asciiOffset) Then
                                            ' Clamping the offset to 252 keeps the largest digit,
                                            ' 3, plus the offset within 255 for Chr. A negative
                                            ' offset gives the offset error.
                                            If CType(asciiOffset, Int32) > 252 Then asciiOffset = "252"
                                            If CType(asciiOffset, Int32) >= 0 Then
                                                Dim tempOffset As Int32 = CType(asciiOffset, Int32)
                                                Dim baseNo As Int32 = CType(baseExpr, Int32)
                                                Dim base4Val As String = ""

                                                ' Repeated division builds the digits from least to
                                                ' most significant, prepending each remainder, and
                                                ' the final quotient of 1 to 3 is prepended unless
                                                ' it is 0. For 27: 27 Mod 4 = 3 leaves 6, 6 Mod 4 =
                                                ' 2 leaves 1, giving 123. An input of 0 gives an
                                                ' empty string.
                                                While baseNo > 3
                                                    base4Val = (baseNo Mod 4) & base4Val
                                                    baseNo = baseNo \ 4
                                                End While
                                                If baseNo <> 0 Then base4Val = baseNo & base4Val

                                                Dim tempBASE4 As String = ""
                                                For ix As Int32 = 1 To Len(base4Val)
                                                    ' Each digit character is turned back into its
                                                    ' number and shifted by the offset, so with the
                                                    ' default 48 the base-4 text 123 comes out as the
                                                    ' same three digit characters.
                                                    tempBASE4 = tempBASE4 & Chr(CType(Mid(base4Val, ix, 1), Int32) + tempOffset)
                                                Next
                                                BaseNode.value = tempBASE4
                                            Else
                                                'return Error string
                                                BaseNode.value = ErrorMessageFromErrorType(ErrorTypes.BASE4_Offset_NotNumeric, silent, "", Nothing)
                                            End If
                                        Else
                                            'return Error string
                                            BaseNode.value = ErrorMessageFromErrorType(ErrorTypes.BASE4_Offset_NotNumeric, silent, "", Nothing)
                                        End If
                                    Else
                                        'return Error string
                                        BaseNode.value = ErrorMessageFromErrorType(ErrorTypes.BASE4_Expression_NotNumeric, silent, "", Nothing)
                                    End If
                                    temp = ""
                                    'add to the collection
                                    ansNodeCol.Add(BaseNode)
                                    pos = i
                                    Exit For
                                End If
                            Next
                            If tempval = "base4Value" Then temp = temp & ch
                        ElseIf UCase(Mid(expression, pos, 6)) = "BASE2(" Then
                            ' BASE2 repeats the BASE4 steps in base 2, with the same default
                            ' offset of 48 and clamp at 252, so 5 becomes 101 and 0 becomes an
                            ' empty string.
                            makeColor(colorOffset + pos - 1, 5, EntityColor_ReservedWord)
                            tempval = "base2Value"
                            Dim x As Int32 = 1
                            For i = pos + 6 To Len(expression)
                                If Mid(expression, i, 1) = "(" Then x = x + 1
                                If Mid(expression, i, 1) = ")" Then x = x - 1
                                'find matching paranthesis
                                If Mid(expression, i, 1) = ")" And x = 0 Then
                                    Dim BaseNode As New formulaNode
                                    tempval = Mid(expression, pos + 6, i - (pos + 6))
                                    prevIndex = index
                                    index = 1
                                    'resolve expression
                                    tempval = resolveExpression(tempval, silent, pos + 5 + colorOffset).value
                                    If IsExpressionValueSetAsError(tempval) Then Return New formulaNode(tempval, False)
                                    If UBound(Split(tempval, ",")) > 1 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("BASE2(int,[ascii offset(48)]):" & _
                                                ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                    End If
                                    Dim baseExpr, asciiOffset As String
                                    baseExpr = Split(tempval, ",")(0)
                                    If Trim(baseExpr) = "" Then baseExpr = "0"
                                    If UBound(Split(tempval, ",")) = 0 Then
                                        asciiOffset = "48"
                                    Else
                                        asciiOffset = Split(tempval, ",")(1)
                                        If Trim(asciiOffset) = "" Then asciiOffset = "48"
                                    End If

                                    index = 1
                                    baseExpr = resolveExpression(baseExpr, silent).value
                                    If IsExpressionValueSetAsError(baseExpr) Then Return New formulaNode(baseExpr, False)
                                    index = 1
                                    asciiOffset = resolveExpression(asciiOffset, silent).value
                                    If IsExpressionValueSetAsError(asciiOffset) Then Return New formulaNode(asciiOffset, False)
                                    index = prevIndex


                                    If isFinite(baseExpr) = True Then
                                        If isFinite(asciiOffset) = True Then
                                            If CType(asciiOffset, Int32) > 252 Then asciiOffset = "252"
                                            If CType(asciiOffset, Int32) >= 0 Then
                                                Dim tempOffset As Int32 = CType(asciiOffset, Int32)
                                                Dim baseNo As Int32 = CType(baseExpr, Int32)
                                                Dim base2Val As String = ""

                                                ' For 5: 5 Mod 2 = 1 leaves 2, 2 Mod 2 = 0 leaves 1,
                                                ' and the final 1 is prepended, giving 101.
                                                While baseNo > 1
                                                    base2Val = (baseNo Mod 2) & base2Val
                                                    baseNo = baseNo \ 2
                                                End While
                                                If baseNo <> 0 Then base2Val = baseNo & base2Val

                                                Dim tempBASE2 As String = ""
                                                For ix As Int32 = 1 To Len(base2Val)
                                                    tempBASE2 = tempBASE2 & Chr(CType(Mid(base2Val, ix, 1), Int32) + tempOffset)
                                                Next
                                                BaseNode.value = tempBASE2
                                            Else
                                                'return Error string
                                                BaseNode.value = ErrorMessageFromErrorType(ErrorTypes.BASE2_Offset_NotNumeric, silent, "", Nothing)
                                            End If
                                        Else
                                            'return Error string
                                            BaseNode.value = ErrorMessageFromErrorType(ErrorTypes.BASE2_Offset_NotNumeric, silent, "", Nothing)
                                        End If
                                    Else
                                        'return Error string
                                        BaseNode.value = ErrorMessageFromErrorType(ErrorTypes.BASE2_Expression_NotNumeric, silent, "", Nothing)
                                    End If
                                    temp = ""
                                    'add to the collection
                                    ansNodeCol.Add(BaseNode)
                                    pos = i
                                    Exit For
                                End If
                            Next
                            If tempval = "base2Value" Then temp = temp & ch
                        Else
                            temp = temp & ch
                        End If
                    Else : temp = temp & ch
                    End If
                Case "I", "i"
                    If inQuotes = False Then
                        If UCase(Mid(expression, pos, 3)) = "IF(" Then
                            ' IF(cond,trueText,falseText) picks one of two texts. The whole
                            ' argument list is resolved first, so comparisons in the condition are
                            ' already TRUE or FALSE, and the comma pass joins the pieces: a true
                            ' condition with texts yes and no arrives as TRUE,yes,no. ifParameters
                            ' is the marker for a missing ')'.
                            makeColor(colorOffset + pos - 1, 2, EntityColor_ReservedWord)
                            Dim ifParam As String = "ifParameters"
                            Dim x As Int32 = 1
                            For i = pos + 3 To Len(expression)
                                If Mid(expression, i, 1) = "(" Then x = x + 1
                                If Mid(expression, i, 1) = ")" Then x = x - 1
                                'find matching paranthesis
                                If Mid(expression, i, 1) = ")" And x = 0 Then
                                    Dim ifNodeParam As New formulaNode
                                    prevIndex = index
                                    index = 1
                                    ifParam = resolveExpression(Mid(expression, pos + 3, i - (pos + 3)), silent, colorOffset + pos + 2).value
                                    index = prevIndex
                                    If IsExpressionValueSetAsError(ifParam) Then Return New formulaNode(ifParam, False)
                                    If UBound(Split(ifParam, ",")) > 2 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("IF(sExp,True_Body,False_Body):" & _
                                            ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                    End If
                                    Dim ifBoolExpr, tBody, fBody As String
                                    Dim prevIndex2 As Integer
                                    prevIndex2 = index
                                    index = 1
                                    ifBoolExpr = Split(ifParam, ",")(0)
                                    ' A missing true or false body defaults to empty text; more
                                    ' than three values was already rejected above.
                                    If UBound(Split(ifParam, ",")) = 0 Then
                                        tBody = ""
                                    Else
                                        tBody = Split(ifParam, ",")(1)
                                    End If
                                    If UBound(Split(ifParam, ",")) <= 1 Then
                                        fBody = ""
                                    Else
                                        fBody = Split(ifParam, ",")(2)
                                    End If
                                    Dim bool, tb, fb As String
                                    bool = resolveExpression(ifBoolExpr, silent).value
                                    If IsExpressionValueSetAsError(bool) Then Return New formulaNode(bool, False)
                                    index = 1
                                    ' Each body is wrapped in double quotes before being resolved
                                    ' again, so its already resolved text is kept as a literal
                                    ' string instead of being scanned a second time for operators
                                    ' or function names.
                                    tb = resolveExpression(Chr(34) & tBody & Chr(34), silent).value
                                    If IsExpressionValueSetAsError(tb) Then Return New formulaNode(tb, False)
                                    index = 1
                                    fb = resolveExpression(Chr(34) & fBody & Chr(34), silent).value
                                    If IsExpressionValueSetAsError(fb) Then Return New formulaNode(fb, False)
                                    index = prevIndex2
                                    ' Only TRUE in any letter case, or 1, selects the true body.
                                    ' Anything else, including FALSE, an empty condition or
                                    ' another number such as 2, selects the false body.
                                    If UCase(bool) = "TRUE" Or bool = "1" Then
                                        ifNodeParam.value = tb
                                    Else
                                        ifNodeParam.value = fb
                                    End If
                                    temp = ""
                                    'add to the collection
                                    ansNodeCol.Add(ifNodeParam)
                                    pos = i
                                    Exit For
                                End If
                            Next
                            If ifParam = "ifParameters" Then temp = temp & ch
                        ElseIf UCase(Mid(expression, pos, 6)) = "INSTR(" Then
                            ' INSTR(haystack,needle) gives the 1-based position of the needle's
                            ' first occurrence, or 0 when it is absent, using the Visual Basic
                            ' InStr function, so abcd and cd give 3. The haystack is resolved
                            ' again as an expression, while the needle is quoted first so it is
                            ' matched literally.
                            makeColor(colorOffset + pos - 1, 5, EntityColor_ReservedWord)
                            Dim instrParam As String = "instrParameters"
                            Dim x As Int32 = 1
                            For i = pos + 6 To Len(expression)
                                If Mid(expression, i, 1) = "(" Then x = x + 1
                                If Mid(expression, i, 1) = ")" Then x = x - 1
                                'find matching paranthesis
                                If Mid(expression, i, 1) = ")" And x = 0 Then
                                    Dim instrFieldParam As New formulaNode
                                    prevIndex = index
                                    index = 1
                                    instrParam = resolveExpression(Mid(expression, pos + 6, i - (pos + 6)), silent, colorOffset + pos + 5).value
                                    index = prevIndex
                                    If IsExpressionValueSetAsError(instrParam) Then Return New formulaNode(instrParam, False)
                                    If UBound(Split(instrParam, ",")) > 1 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("Instr(haystack,needle):" & _
                                            ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                    End If
                                    Dim instrNeedle, instrHaystack As String
                                    Dim prevIndex2 As Integer
                                    prevIndex2 = index
                                    index = 1

                                    instrHaystack = Split(instrParam, ",")(0)
                                    If UBound(Split(instrParam, ",")) = 0 Then
                                        instrNeedle = ""
                                    Else
                                        instrNeedle = Split(instrParam, ",")(1)
                                    End If
                                    Dim needle, haystack As String
                                    haystack = resolveExpression(instrHaystack, silent).value
                                    If IsExpressionValueSetAsError(haystack) Then Return New formulaNode(haystack, False)
                                    index = 1
                                    needle = resolveExpression(Chr(34) & instrNeedle & Chr(34), silent).value
                                    If IsExpressionValueSetAsError(needle) Then Return New formulaNode(needle, False)
                                    index = prevIndex2

                                    'produce the string

                                    instrFieldParam.value = InStr(haystack, needle)

                                    temp = ""
                                    'add to the collection
                                    ansNodeCol.Add(instrFieldParam)
                                    pos = i

                                    Exit For
                                End If
                            Next
                            If instrParam = "instrParameters" Then temp = temp & ch
                        ElseIf UCase(Mid(expression, pos, 8)) = "ISO7064(" Then
                            ' ISO7064(text) computes one check character over digits and the
                            ' uppercase letters A to Z. The first loop only confirms that at least
                            ' one character has a code from 48 to 57 or from 65 to 90; otherwise
                            ' the result is the Bad_ISO7094_Value message. The second loop then
                            ' drops every other character, lowercase letters included.
                            makeColor(colorOffset + pos - 1, 7, EntityColor_ReservedWord)
                            tempval = "isoValue"
                            Dim x As Int32 = 1
                            For i = pos + 8 To Len(expression)
                                If Mid(expression, i, 1) = "(" Then x = x + 1
                                If Mid(expression, i, 1) = ")" Then x = x - 1
                                'find matching paranthesis
                                If Mid(expression, i, 1) = ")" And x = 0 Then
                                    Dim isoNode As New formulaNode
                                    tempval = Mid(expression, pos + 8, i - (pos + 8))
                                    prevIndex = index
                                    index = 1
                                    'resolve expression
                                    tempval = resolveExpression(tempval, silent, pos + 7 + colorOffset).value
                                    If IsExpressionValueSetAsError(tempval) Then Return New formulaNode(tempval, False)
                                    If UBound(Split(tempval, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("ISO7064(int):" & _
                                                ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                    End If
                                    index = prevIndex
                                    'produce the check digit
                                    Dim s As String = tempval
                                    Dim InputIsNumeric As Boolean = False
                                    Dim m_asc As Int32
                                    For ix As Int32 = 1 To Len(s)
                                        m_asc = Asc(Mid(s, ix, 1))
                                        If m_asc < 58 And m_asc > 47 Then
                                            InputIsNumeric = True : Exit For
                                        End If
                                        If m_asc < 91 And m_asc > 64 Then
                                            InputIsNumeric = True : Exit For
                                        End If
                                    Next
                                    If InputIsNumeric Then
                                        Dim st As String = s
                                        s = ""
                                        Dim myint As Int32
                                        For ix As Int32 = 1 To Len(st)
                                            myint = Asc(Mid(st, ix, 1))
                                            If myint < 58 And myint > 47 Then s = s & Mid(st, ix, 1)
                                            If myint < 91 And myint > 64 Then s = s & Mid(st, ix, 1)
                                        Next
                                        Dim f1 As Int32 = 0
                                        Dim f2 As Int32
                                        ' Digits count 0 to 9 and letters 10 to 35. The running
                                        ' value is ((f1 + value) × 2) Mod 37, because * binds
                                        ' tighter than Mod in Visual Basic, so it stays between 0
                                        ' and 36. For the text 7 it goes from 0 to 14.
                                        For ix As Int32 = 1 To Len(s)
                                            myint = Asc(Mid(s, ix, 1))
                                            If myint < 58 And myint > 47 Then f2 = myint - 48
                                            If myint < 91 And myint > 64 Then f2 = myint - 55
                                            f1 = (f1 + f2) * 2 Mod 37
                                        Next
                                        ' (38 - f1) Mod 37 gives a check value from 0 to 36.
                                        ' Values 0 to 9 become codes 48 to 57, 10 to 35 become
                                        ' codes 65 to 90, and 36 becomes code 42. For 7, (38 - 14)
                                        ' Mod 37 = 24, which becomes code 79.
                                        Dim chkDigit As Int32 = (38 - f1) Mod 37
                                        Dim chkChar As Int32
                                        If chkDigit < 10 Then chkChar = chkDigit + 48
                                        If chkDigit < 36 And chkDigit > 9 Then chkChar = chkDigit + 55
                                        If chkDigit = 36 Then chkChar = 42
                                        If chkChar <> 0 Then
                                            isoNode.value = Chr(chkChar)
                                        Else
                                            isoNode.value = ErrorMessageFromErrorType(ErrorTypes.Bad_ISO7094_Value, silent, "", Nothing)
                                        End If
                                    Else : isoNode.value = ErrorMessageFromErrorType(ErrorTypes.Bad_ISO7094_Value, silent, "", Nothing)
                                    End If
                                    temp = ""
                                    'add to the collection
                                    ansNodeCol.Add(isoNode)
                                    pos = i
                                    Exit For
                                End If
                            Next
                            If tempval = "isoValue" Then temp = temp & ch
                        Else
                            temp = temp & ch
                        End If
                    Else : temp = temp & ch
                    End If
                Case "C", "c"
                    If inQuotes = False Then
                        If UCase(Mid(expression, pos, 4)) = "CHR(" Then
                            ' CHR(code) turns a resolved integer from 0 to 255 into one character
                            ' with the Visual Basic Chr function. A value outside that range, or
                            ' one that fails isFinite, gives an error message instead.
                            makeColor(colorOffset + pos - 1, 3, EntityColor_ReservedWord)
                            Dim chrParam As String = "chrValue"
                            Dim x As Int32 = 1
                            For i = pos + 4 To Len(expression)
                                If Mid(expression, i, 1) = "(" Then x = x + 1
                                If Mid(expression, i, 1) = ")" Then x = x - 1
                                'find matching paranthesis
                                If Mid(expression, i, 1) = ")" And x = 0 Then
                                    Dim chrNode As New formulaNode
                                    chrParam = Mid(expression, pos + 4, i - (pos + 4))
                                    prevIndex = index
                                    index = 1
                                    chrParam = resolveExpression(chrParam, silent, colorOffset + pos + 3).value
                                    If IsExpressionValueSetAsError(chrParam) Then Return New formulaNode(chrParam, False)
                                    If UBound(Split(chrParam, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("CHR(iCode):" & _
                                                ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                    End If
                                    index = prevIndex
                                    If isFinite(chrParam) Then
                                        If CType(chrParam, Int32) >= 0 And CType(chrParam, Int32) <= 255 Then

                                            chrNode.value = Chr(CType(chrParam, Int32))
                                        Else : chrNode.value = ErrorMessageFromErrorType(ErrorTypes.Chr_ChrCode_OutOfBounds, silent, "", Nothing)
                                        End If
                                    Else : chrNode.value = ErrorMessageFromErrorType(ErrorTypes.Bad_Chr_Value, silent, "", Nothing)
                                    End If
                                    temp = ""
                                    'add to the collection
                                    ansNodeCol.Add(chrNode)
                                    pos = i
                                    Exit For
                                End If
                            Next
                            If chrParam = "chrValue" Then temp = temp & ch
                        ElseIf UCase(Mid(expression, pos, 9)) = "CURRENCY(" Then
                            ' CURRENCY(value,[dec]) formats with the Visual Basic FormatCurrency
                            ' function in the current culture's currency layout. A missing or
                            ' blank dec becomes -1, which FormatCurrency takes as the regional
                            ' default. More than 99 is clamped to 99, other negatives are errors,
                            ' and a blank value becomes 0.
                            makeColor(colorOffset + pos - 1, 8, EntityColor_ReservedWord)
                            Dim x As Int32 = 1, sExp As String = "curValue"
                            For i = pos + 9 To Len(expression)
                                If Mid(expression, i, 1) = "(" Then x = x + 1
                                If Mid(expression, i, 1) = ")" Then x = x - 1
                                If Mid(expression, i, 1) = ")" And x = 0 Then
                                    Dim curNode As New formulaNode
                                    sExp = Mid(expression, pos + 9, i - (pos + 9))
                                    prevIndex = index
                                    index = 1
                                    sExp = resolveExpression(sExp, silent, colorOffset + pos + 8).value
                                    If IsExpressionValueSetAsError(sExp) Then Return New formulaNode(sExp, False)
                                    If UBound(Split(sExp, ",")) > 1 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("CURRENCY(sExp,[iDec]):" & _
                                                ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                    End If
                                    Dim curExp, curDec As String
                                    curExp = Split(sExp, ",")(0)
                                    If Trim(curExp) = "" Then curExp = "0"
                                    If UBound(Split(sExp, ",")) = 0 Then
                                        curDec = "-1"
                                    Else
                                        curDec = Split(sExp, ",")(1)
                                        If Trim(curDec) = "" Then curDec = "-1"
                                    End If
                                    index = 1
                                    curExp = resolveExpression(curExp, silent).value
                                    If IsExpressionValueSetAsError(curExp) Then Return New formulaNode(curExp, False)
                                    index = 1
                                    curDec = resolveExpression(curDec, silent).value
                                    If IsExpressionValueSetAsError(curDec) Then Return New formulaNode(curDec, False)
                                    index = prevIndex
                                    If isFinite(curExp) Then
                                        If isFinite(curDec) Then
                                            If CType(curDec, Int32) > 99 Then curDec = "99"
                                            If CType(curDec, Int32) >= 0 Or CType(curDec, Int32) = -1 Then
                                                curNode.value = FormatCurrency(curExp, CType(curDec, Int32))
                                            Else : curNode.value = ErrorMessageFromErrorType(ErrorTypes.CURRENCY_DecimalPlaces_Negative, silent, "", Nothing)
                                            End If
                                        Else : curNode.value = ErrorMessageFromErrorType(ErrorTypes.CURRENCY_DecimalPlaces_NotNumeric, silent, "", Nothing)
                                        End If
                                    Else : curNode.value = ErrorMessageFromErrorType(ErrorTypes.CURRENCY_Expression_NotNumeric, silent, "", Nothing)
                                    End If
                                    temp = ""
                                    'add to the collection
                                    ansNodeCol.Add(curNode)
                                    pos = i : Exit For
                                End If
                            Next
                            If sExp = "curValue" Then temp = temp & ch
                        Else
                            temp = temp & ch
                        End If
                    Else : temp = temp & ch
                    End If
                Case "R", "r"
                    If inQuotes = False Then
                        If UCase(Mid(expression, pos, 6)) = "RIGHT(" Then
                            ' RIGHT(text,len) mirrors LEFT, returning the last len characters
                            ' through Strings.Right, so abcd with 2 gives cd. A missing or blank
                            ' len becomes 0 and is rejected as not positive.
                            makeColor(colorOffset + pos - 1, 5, EntityColor_ReservedWord)
                            Dim rightParam As String = "rightParameters"
                            Dim x As Int32 = 1
                            For i = pos + 6 To Len(expression)
                                If Mid(expression, i, 1) = "(" Then x = x + 1
                                If Mid(expression, i, 1) = ")" Then x = x - 1
                                'find matching paranthesis
                                If Mid(expression, i, 1) = ")" And x = 0 Then
                                    Dim rightParNode As New formulaNode
                                    prevIndex = index
                                    index = 1
                                    rightParam = resolveExpression(Mid(expression, pos + 6, i - (pos + 6)), silent, colorOffset + pos + 5).value
                                    If IsExpressionValueSetAsError(rightParam) Then Return New formulaNode(rightParam, False)
                                    If UBound(Split(rightParam, ",")) > 1 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("Right(sExp,iLen):" & _
                                                ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent, "", Nothing), False)
                                    End If
                                    Dim rightExpr, rightLen As String

                                    index = 1
                                    rightExpr = Split(rightParam, ",")(0)
                                    If Trim(rightExpr) = "" Then rightExpr = ""
                                    If UBound(Split(rightParam, ",")) = 0 Then
                                        rightLen = "0"
                                    Else
                                        rightLen = Split(rightParam, ",")(1)
                                        If Trim(rightLen) = "" Then rightLen = "0"
                                    End If
                                    Dim rightRExpr, rightRLen As String
                                    rightRExpr = resolveExpression(rightExpr, silent).value
                                    If IsExpressionValueSetAsError(rightRExpr) Then Return New formulaNode(rightRExpr, False)
                                    index = 1
                                    rightRLen = resolveExpression(rightLen, silent).value
                                    If IsExpressionValueSetAsError(rightRLen) Then Return New formulaNode(rightRLen, False)
                                    index = prevIndex
                                    If isFinite(rightRLen) = False Then
                                        rightParNode.value = ErrorMessageFromErrorType(ErrorTypes.RIGHT_Length_NotNumeric, silent, "", Nothing)
                                    ElseIf CType(rightRLen, Int32) <= 0 Then
                                        rightParNode.value = ErrorMessageFromErrorType(ErrorTypes.RIGHT_Length_NotPositive, silent, "", Nothing)
                                    Else
                                        rightParNode.value = Strings.Right(rightRExpr, CType(rightRLen, Int32))
                                    End If
                                    temp = ""
                                    'add to the collection
                                    ansNodeCol.Add(rightParNode)
                                    pos = i

                                    Exit For
                                End If
                            Next
                            If rightParam = "rightParameters" Then temp = temp & ch
                        Else
                            temp = temp & ch
                        End If
                    Else : temp = temp & ch
                    End If
                Case ","
                    If Not inQuotes Then
                        ' A comma outside quotes ends the pending operand, which is stored raw
                        ' without dereference or an isFinite check, and is then pushed as its own
                        ' operator node. The comma pass at the end joins neighbouring values back
                        ' into one comma-separated text, which is how function handlers receive
                        ' their argument lists.
                        If temp <> "" Then
                            Dim strOpNode As New formulaNode
                            strOpNode.value = temp
                            ansNodeCol.Add(strOpNode)
                        End If
                        Dim operNode As New formulaNode
                        operNode.operator = ch
                        ansNodeCol.Add(operNode)
                        temp = ""
                    Else : temp = temp & ch
                    End If
                Case Else   'normal character
                    ' Any other character, such as a digit, '.', '#', or a letter that starts no
                    ' recognised name, is added to the pending operand.
                    If inQuotes Then
                        temp = temp & ch
                    ElseIf (Asc(ch) <> 13 And Asc(ch) <> 10) Then
                        temp = temp & ch
                    End If  'operand can consist of any character,
                    'excluding operators and parans
            End Select
        Next

        'if string termination was not found
        If inQuotes Then
            ' A string still open at the end of the text is reported with its first five
            ' characters while silent is False and displaySyntaxError is True. The pending text is
            ' then replaced by the UnTerminatedStringConstant message, which becomes the final
            ' operand's value.
            If Not silent Then
                If displaySyntaxError = True Then
                    MsgBox("Formula syntax error:  Unterminated String Constant" & Chr(13) & _
                            "No closing "" found for: """ & Strings.Left(temp, 5))
                End If
            End If
            temp = ErrorMessageFromErrorType(ErrorTypes.UnTerminatedStringConstant, silent, "", Nothing)
        End If

        'put the operand on the collection
        If temp <> "" Then
            ' The last operand is passed through dereference like those ended by whitespace, but
            ' without the isFinite check applied there.
            Dim strOpNode As New formulaNode
            strOpNode.value = dereference(temp)
            ansNodeCol.Add(strOpNode)
        End If

        ' An empty collection goes to errPoint. Otherwise evaluateAllVariables receives the
        ' complete collection before the reduction passes start.
        If ansNodeCol.Count = 0 Then
            GoTo errPoint
        Else
            evaluateAllVariables(ansNodeCol)
        End If


        '************************
        '1. PROCESS '/' AND '*' 
        'start evaluating
        i = 1
        ' The passes share one pattern: a holds the left operand, c the pending operator and b the
        ' right operand. When a right operand meets a matching c, that node is overwritten with
        ' the result. The operator at i - 1 is removed before the operand at i - 2 so the second
        ' position is still valid.
        Dim a, b, c As String
        a = "" : b = "" : c = ""
        While ansNodeCol.Count >= i
            Dim tempNode As formulaNode = CType(ansNodeCol.Item(i), formulaNode)
            ' Tests run in order: a value with no pending operator becomes a; * or / becomes c;
            ' any other operator clears a and c, so operands on either side of a lower-priority
            ' operator are never combined here; anything else is a right operand. Precedence comes
            ' from running this pass before the + and - pass.
            If tempNode.value <> "" And c = "" Then
                'put value in a if c is empty
                a = dereference(tempNode.value)
            ElseIf tempNode.operator = "*" Or tempNode.operator = "/" Then
                'put the operator in c regardless 
                c = tempNode.operator
            ElseIf tempNode.operator <> "" Then
                'operator was found but the rules are not met 'just reset
                a = "" : c = ""
            Else
                'put the number in bm
                b = dereference(tempNode.value)
                ' Text that fails isFinite on either side of a pending * or / stops evaluation and
                ' returns the right node with the text in parentheses and the matching error
                ' message appended.
                If Not (isFinite(a) And isFinite(b)) Then
                    If c = "*" Then
                        tempNode.value = tempNode.value & "(" & b & ")" & ErrorMessageFromErrorType(ErrorTypes.Cannot_Muliply_Text, silent, "", Nothing)
                        Return tempNode
                    ElseIf c = "/" Then
                        tempNode.value = tempNode.value & "(" & b & ")" & ErrorMessageFromErrorType(ErrorTypes.Cannot_Divide_Text, silent, "", Nothing)
                        Return tempNode
                    End If
                End If
                If c = "*" Then
                    tempNode.value = CDbl(a) * CDbl(b)
                    ansNodeCol.Remove(i - 1)
                    ansNodeCol.Remove(i - 2)
                    ' After the two removals the result sits at i - 2, and i - 3 plus the
                    ' increment at the end of the loop lands on it, so it becomes a for the next
                    ' operator. For 2*3*4 the first step leaves 6, * and 4, and the second gives
                    ' 24.
                    i = i - 3
                    c = ""
                ElseIf c = "/" Then
                    ' Division by zero on Double does not raise an error; the node holds the
                    ' infinity or NaN value in its text form.
                    tempNode.value = CDbl(a) / CDbl(b)
                    ansNodeCol.Remove(i - 1)
                    ansNodeCol.Remove(i - 2)
                    i = i - 3
                    c = ""

                End If
            End If
            i = i + 1
        End While

        '************************
        '2. PROCESS '+' AND '-' 
        i = 1
        a = "" : b = "" : c = ""
        While ansNodeCol.Count >= i
            Dim tempNode As formulaNode = CType(ansNodeCol.Item(i), formulaNode)
            ' The + and - pass repeats the pattern. Chains reduce left to right, so 10-2-3 becomes
            ' 8 and then 5, and a value that is already a product or quotient from the first pass
            ' takes part as a single operand.
            If tempNode.value <> "" And c = "" Then
                'put value in a if c is empty
                a = dereference(tempNode.value)
            ElseIf tempNode.operator = "+" Or tempNode.operator = "-" Then
                'put the operator in c regardless 
                c = tempNode.operator
            ElseIf tempNode.operator <> "" Then
                'operator was found but the rules are not met 'just reset
                a = "" : c = ""
            Else
                'put the number in bm
                b = dereference(tempNode.value)
                ' Subtraction needs numbers on both sides; otherwise the right node is returned
                ' with a Cannot_Subtract_Text message. A + with text on either side is allowed and
                ' handled below.
                If isFinite(a) = False Or isFinite(b) = False Then
                    If c = "-" Then
                        tempNode.value = tempNode.value & "(" & b & ")" & ErrorMessageFromErrorType(ErrorTypes.Cannot_Subtract_Text, silent, "", Nothing)
                        Return tempNode
                    End If
                End If
                If c = "-" Then
                    tempNode.value = CDbl(a) - CDbl(b)
                    ansNodeCol.Remove(i - 1)
                    ansNodeCol.Remove(i - 2)
                    i = i - 3
                    c = ""
                ElseIf c = "+" Then
                    If isFinite(a) = True And isFinite(b) = True Then
                        tempNode.value = CDbl(a) + CDbl(b)
                        ansNodeCol.Remove(i - 1)
                        ansNodeCol.Remove(i - 2)
                        i = i - 3
                    Else
                        ' When either side fails isFinite, + concatenates instead of adding: 1 and
                        ' 2 give 3, a and b give ab, 1 and a give 1a.
                        tempNode.value = a & b
                        ansNodeCol.Remove(i - 1)
                        ansNodeCol.Remove(i - 2)
                        i = i - 3
                    End If
                    c = ""
                End If
            End If
            i = i + 1
        End While

        '************************
        '3. PROCESS '&' 
        i = 1
        a = "" : b = "" : c = ""
        While ansNodeCol.Count >= i
            Dim tempNode As formulaNode = CType(ansNodeCol.Item(i), formulaNode)
            ' The & pass always concatenates and leaves other operators in place without clearing
            ' a or c.
            If tempNode.value <> "" And c = "" Then
                'put value in a if c is empty
                a = dereference(tempNode.value)
            ElseIf tempNode.operator = "&" Then
                'put the operator in c regardless 
                c = tempNode.operator
            ElseIf tempNode.operator <> "" Then
                'operator was found but the rules are not met
            Else
                'put the number in bm
                b = dereference(tempNode.value)
                If c = "&" Then
                    tempNode.value = a & b
                    ' The joined text is copied into a at once, so a&b&c builds abc from left to
                    ' right. When fewer than three nodes remain, only the node at i - 1 is
                    ' removed.
                    a = tempNode.value
                    If ansNodeCol.Count >= 3 Then
                        ansNodeCol.Remove(i - 1)
                        ansNodeCol.Remove(i - 2)
                    Else
                        ansNodeCol.Remove(i - 1)
                    End If
                    i = i - 3
                Else
                    ' A value that follows no & becomes the new left operand.
                    a = b
                End If
                c = ""
            End If

            i = i + 1
        End While

        '************************
        '4. PROCESS '=' '>' '<' 
        i = 1
        a = "" : b = "" : c = ""
        While ansNodeCol.Count >= i
            Dim tempNode As formulaNode = CType(ansNodeCol.Item(i), formulaNode)
            ' The comparison pass handles ==, <>, >, <, >= and <= and produces the text TRUE or
            ' FALSE. When both sides pass IsNumeric the comparison is numeric, otherwise the two
            ' strings are compared: 3 > 10 is FALSE as numbers, though as strings 3 sorts after
            ' 10.
            If tempNode.value <> "" And c = "" Then
                'put value in a if c is empty
                a = dereference(tempNode.value)
            ElseIf tempNode.operator = "==" Or tempNode.operator = "<>" Or tempNode.operator = ">" Or _
                tempNode.operator = "<" Or tempNode.operator = "<=" Or tempNode.operator = ">=" Then
                'put the operator in c regardless 
                c = tempNode.operator
            ElseIf tempNode.operator <> "" Then
                'operator was found but the rules are not met
            Else
                'put the number in bm
                If c = "==" Or c = ">" Or c = "<>" Or _
                    c = "<" Or c = ">=" Or c = "<=" Then
                    b = dereference(tempNode.value)
                    If c = "==" Then
                        If IsNumeric(a) And IsNumeric(b) = True Then
                            If CType(a, Double) = CType(b, Double) Then tempNode.value = "TRUE" Else tempNode.value = "FALSE"
                        Else
                            If a = b Then tempNode.value = "TRUE" Else tempNode.value = "FALSE"
                        End If
                    ElseIf c = "<>" Then
                        If IsNumeric(a) And IsNumeric(b) = True Then
                            If CType(a, Double) <> CType(b, Double) Then tempNode.value = "TRUE" Else tempNode.value = "FALSE"
                        Else
                            If a <> b Then tempNode.value = "TRUE" Else tempNode.value = "FALSE"
                        End If
                    ElseIf c = ">" Then
                        If IsNumeric(a) And IsNumeric(b) = True Then
                            If CType(a, Double) > CType(b, Double) Then tempNode.value = "TRUE" Else tempNode.value = "FALSE"
                        Else
                            If a > b Then tempNode.value = "TRUE" Else tempNode.value = "FALSE"
                        End If
                    ElseIf c = "<" Then
                        If IsNumeric(a) And IsNumeric(b) = True Then
                            If CType(a, Double) < CType(b, Double) Then tempNode.value = "TRUE" Else tempNode.value = "FALSE"
                        Else
                            If a < b Then tempNode.value = "TRUE" Else tempNode.value = "FALSE"
                        End If
                    ElseIf c = ">=" Then
                        If IsNumeric(a) And IsNumeric(b) = True Then
                            If CType(a, Double) >= CType(b, Double) Then tempNode.value = "TRUE" Else tempNode.value = "FALSE"
                        Else
                            If a >= b Then tempNode.value = "TRUE" Else tempNode.value = "FALSE"
                        End If
                    ElseIf c = "<=" Then
                        If IsNumeric(a) And IsNumeric(b) = True Then
                            If CType(a, Double) <= CType(b, Double) Then tempNode.value = "TRUE" Else tempNode.value = "FALSE"
                        Else
                            If a <= b Then tempNode.value = "TRUE" Else tempNode.value = "FALSE"
                        End If
                    End If
                    ' The result becomes the new left operand, so in a chained comparison the text
                    ' TRUE or FALSE is compared with the next operand.
                    a = tempNode.value
                    If ansNodeCol.Count >= 3 Then
                        ansNodeCol.Remove(i - 1)
                        ansNodeCol.Remove(i - 2)
                    Else
                        ansNodeCol.Remove(i - 1)
                    End If
                    i = i - 3
                Else : a = b
                End If
                c = ""
            End If

            i = i + 1
        End While

        '************************
        '5. PROCESS ',' 
        i = 1
        a = "" : b = "" : c = "" : Dim commaCount As Int32 = 0
        While ansNodeCol.Count >= i
            Dim tempNode As formulaNode = CType(ansNodeCol.Item(i), formulaNode)
            ' The comma pass joins value, comma, value into one node, so x, y and z end as x,y,z.
            ' commaCount reaches 2 when both a left value and a comma were seen, and both are then
            ' removed. When the right node has no value, as with two adjacent commas, its operator
            ' text is appended instead.
            If tempNode.value <> "" And c = "" Then
                'put value in a if c is empty
                a = dereference(tempNode.value)
                commaCount = 1
            ElseIf InStr(tempNode.operator, ",") > 0 And c = "" Then
                'put the operator in c regardless 
                c = tempNode.operator
                commaCount = commaCount + 1
            ElseIf InStr(c, ",") > 0 Then
                b = dereference(tempNode.value)
                If b <> "" Then
                    tempNode.value = a & c & b
                Else
                    b = dereference(tempNode.operator)
                    tempNode.value = a & c & b
                End If
                a = tempNode.value
                ansNodeCol.Remove(i - 1)
                If commaCount = 2 Then ansNodeCol.Remove(i - 2) : i = i - 1
                ' i drops by 2, or by 3 when two nodes were removed, so after the increment it
                ' rests on the joined node, which then becomes a.
                i = i - 2 : commaCount = 0
                c = ""
            Else
                c = ""
            End If
            i = i + 1
        End While

        'show only highlighting 0 and return the result
tidyUP:
        makeColor(colorOffset + initialSelectionStartIndex, 0, EntityColor_NormalWord)
        ' More than one node left means some values were never combined, for example two operands
        ' separated only by a space. Their dereferenced values are concatenated in collection
        ' order into one new node.
        If ansNodeCol.Count > 1 Then
            Dim resultString As String = ""
            Dim evalNode As formulaNode
            For Each evalNode In ansNodeCol
                b = dereference(evalNode.value)
                resultString = resultString & b
            Next
            Dim outNode As New formulaNode
            outNode.value = resultString
            Return outNode
        ElseIf ansNodeCol.Count = 1 Then
            ' A single remaining node is returned itself, the same object that was held in the
            ' collection.
            Return ansNodeCol.Item(1)
        Else : Return New formulaNode
        End If

errPoint:
        ' Syntax errors arrive here. The index < Len + 2 test skips the popup when an earlier path
        ' already set index to Len + 3. While the control is visible, an error with no pending
        ' text or no current character goes to tidyUP and returns what was collected; otherwise
        ' the first error shows one popup and clears displaySyntaxError.
        makeColor(colorOffset + initialSelectionStartIndex, 0, EntityColor_NormalWord)
        'exit if syntax error is an error with a currently selected formula tell user that
        If index < Len(expression) + 2 Then
            If Me.Visible Then
                If (temp = "" Or ch = "") Then GoTo tidyUP
                If displaySyntaxError = True Then
                    displaySyntaxError = False
                    If silent = False Then MsgBox("Formula syntax error near " & temp & Chr(13) & "before: " & ch)
                    index = Len(expression) + 3
                End If
            End If
            Debugger.traceOut("Exit OUT-FormulaControl:resolveExpression")
        End If
        Dim returnErrNode As New formulaNode
        ' The returned node carries the message for errState when one was set, such as
        ' NoClosingParan or UnTerminatedStringConstant, and the generic ParseError message
        ' otherwise; that generic text is what the '(' handler compares against to stop enclosing
        ' evaluations.
        If errState = ErrorTypes.None Then
            returnErrNode.value = ErrorMessageFromErrorType(ErrorTypes.ParseError, silent, "", Nothing)
        Else : returnErrNode.value = ErrorMessageFromErrorType(errState, silent, "", Nothing)
        End If
        Return returnErrNode
        '********* CLEAN UP ERROR ***************
errHandler:
        makeColor(colorOffset + initialSelectionStartIndex, 0, EntityColor_NormalWord)
        ' On Error sends any runtime error here. displayGeneralError lets only the first one be
        ' reported through Debugger.errorOut and is then cleared. index is pushed past the text as
        ' on the other error paths, and the returned node's value is the error's description.
        If displayGeneralError Then
            Debugger.errorOut("FormulaControl:resolveExpression", False, True, 0, Nothing)
            displayGeneralError = False
        End If
        index = Len(expression) + 3
        'returns the error description as the node's value
        Dim errNode As New formulaNode
        errNode.value = Err.Description
        Return errNode
    End Function

End Class
