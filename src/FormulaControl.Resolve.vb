' Evaluates the formula typed into txFormula, exposes that text and its tooltip, and turns formula
' error codes into short return codes, optionally with a one-time modal dialog. resolveValue
' resets the per-run state first: the validity flag, the variable table, labelNumber, maxRows and
' the shared index. It then paints the text in the normal color, passes a snapshot of the formula
' to resolveExpression and returns the resulting node's value. Variables written during evaluation
' go into variableList through setVariable and are read back through dereference, so they last
' only for one resolveValue call. ErrorMessageFromErrorType is Shared, so the displaySyntaxError
' flag it tests and clears is one value for every instance of the control.
Partial Public Class FormulaControl
    Inherits System.Windows.Forms.UserControl


    'display a syntax error the first time this control loads, but not for the rest of the loop

    '****************************************
    '*  Helper functions for formula support
    '****************************************
    Public Shared Function ErrorMessageFromErrorType(ByVal et As ErrorTypes, ByVal returnOnly As Boolean, Optional ByVal appendedMessage As String = "", Optional ByVal canvas As DDCanvas = Nothing) As String
        ' Maps an ErrorTypes value to a short code string. If displaySyntaxError is True and
        ' returnOnly is False, it first shows a dialog for most codes and clears the flag, so one
        ' dialog is shown until the flag is set True again elsewhere. Passing returnOnly = True
        ' gives only the code, with no UI and no change to the flag. Any value not listed falls to
        ' Case Else and yields this empty returnValue.
        Dim returnValue As String = ""


        ' Most branches return a code spelled like the enum member. Exceptions include
        ' FunctionOnlyAvailableInPRO, which returns "Function_Not_Available_In_This_Version", and
        ' Expected__Rows_Columns_Field_or_FieldName, whose code has a colon in place of the double
        ' underscore.
        Select Case et
            ' None yields an empty string, so a caller can treat an empty result as "no error" for
            ' this case.
            Case FormulaControl.ErrorTypes.None
                Return ""
            ' The parenthesis, parse and unterminated-string cases only return a code; they never
            ' show a dialog and never touch displaySyntaxError, whatever returnOnly is.
            Case ErrorTypes.NoClosingParan
                Return "Missing_Closing_Parenthesis"
            Case ErrorTypes.NoOpeningParan
                Return "Missing_Opening_Parenthesis"
            Case ErrorTypes.ParseError
                Return "ParseError"
            Case ErrorTypes.UnTerminatedStringConstant
                Return "UnTerminatedStringConstant"
            Case ErrorTypes.Too_Many_Parameters
                ' This test is repeated in every dialog branch. And is not short-circuiting here,
                ' but both operands are plain Booleans, so evaluating both has no side effect.
                If displaySyntaxError And returnOnly = False Then
                    ' The flag is cleared before the modal dialog opens, so a later error that is
                    ' raised while this dialog is up, or afterwards, does not stack a second
                    ' dialog.
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "Too many parameters were passed into a macro.  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error - Too many parameters")
                End If
                Return "Too_Many_Parameters"
            Case ErrorTypes.Too_Few_Parameters
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "Too few parameters were passed into a macro.  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error - Too many parameters")
                End If
                Return "Too_Few_Parameters"
            Case ErrorTypes.FieldName_DoesNotExist
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The field name provided for the FIELDNAME macro does not exist.  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error - Unknown FieldName")
                End If
                Return "FieldName_DoesNotExist"
            Case ErrorTypes.Cannot_Subtract_Text
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "You can not subtract a word. Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error - Arithmetic Operation on Text")
                End If
                Return "Cannot_Subtract_Text"
            Case ErrorTypes.Cannot_Muliply_Text
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "You can not multiply by a word.  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error - Arithmetic Operation on Text")
                End If
                Return "Cannot_Muliply_Text"
            Case ErrorTypes.Cannot_Divide_Text
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "You can not divide by a word.  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error - Arithmetic Operation on Text")
                End If
                Return "Cannot_Divide_Text"
            Case ErrorTypes.NUMBER_UseParenForNeg_NotBoolean
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The NUMBER macro did not receive an acceptable value (TRUE, FALSE, 0, 1) for the parameter (parameter 3) determining whether to display negative numbers in parentheses.  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "NUMBER_UseParenForNeg_NotBoolean"
            Case ErrorTypes.NUMBER_GroupDigits_NotBoolean
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The NUMBER macro did not receive an acceptable value (TRUE, FALSE, 0, 1) for the parameter (parameter 4) determining whether to group numbers.  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "NUMBER_GroupDigits_NotBoolean"

            ' These six codes share one dialog text that differs only by macro name. str picks the
            ' name, and the nested If below picks the exact return code. For example,
            ' BASE2_Offset_NotNumeric gives str = "BASE2", a message ending "into a base2" and the
            ' code "BASE2_Offset_NotNumeric".
            Case ErrorTypes.CURRENCY_Expression_NotNumeric, ErrorTypes.NUMBER_Expression_NotNumeric, ErrorTypes.BASE2_Expression_NotNumeric, ErrorTypes.BASE2_Offset_NotNumeric, ErrorTypes.BASE4_Expression_NotNumeric, ErrorTypes.BASE4_Offset_NotNumeric
                Dim str As String
                ' The BASE4 and BASE2 pairs are checked before CURRENCY. Whatever is left,
                ' NUMBER_Expression_NotNumeric, falls to the final Else as "NUMBER".
                If et = ErrorTypes.BASE4_Expression_NotNumeric Or et = ErrorTypes.BASE4_Offset_NotNumeric Then
                    str = "BASE4"
                ElseIf et = ErrorTypes.BASE2_Expression_NotNumeric Or et = ErrorTypes.BASE2_Offset_NotNumeric Then
                    str = "BASE2"
                ElseIf et = ErrorTypes.CURRENCY_Expression_NotNumeric Then
                    str = "CURRENCY"
                Else
                    str = "NUMBER"
                End If

                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    ' LCase gives the lowercase noun used in the sentence, e.g. "currency" for
                    ' CURRENCY.
                    MsgBox("The expression could not be resolved." & vbCrLf & "The " & str & " macro can not convert a not numeric parameter into a " & LCase(str) & ".  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ' The return code is chosen separately from str because two distinct codes share
                ' each of BASE4 and BASE2.
                If et = ErrorTypes.BASE4_Offset_NotNumeric Then
                    Return "BASE4_Offset_NotNumeric"
                ElseIf et = ErrorTypes.BASE4_Expression_NotNumeric Then
                    Return "BASE4_Expression_NotNumeric"
                ElseIf et = ErrorTypes.BASE2_Offset_NotNumeric Then
                    Return "BASE2_Offset_NotNumeric"
                ElseIf et = ErrorTypes.BASE2_Expression_NotNumeric Then
                    Return "BASE2_Expression_NotNumeric"
                ElseIf et = ErrorTypes.CURRENCY_Expression_NotNumeric Then
                    Return "CURRENCY_Expression_NotNumeric"
                Else
                    Return "NUMBER_Expression_NotNumeric"
                End If

            ' Covers decimal-places text errors for both CURRENCY and NUMBER; str only changes the
            ' macro name in the message.
            Case ErrorTypes.CURRENCY_DecimalPlaces_NotNumeric, ErrorTypes.NUMBER_DecimalPlaces_NotNumeric
                Dim str As String
                If et = ErrorTypes.CURRENCY_DecimalPlaces_NotNumeric Then
                    str = "CURRENCY"
                Else
                    str = "NUMBER"
                End If
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The " & str & " macro can not accept text for decimal places parameter (parameter 2).  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                If et = ErrorTypes.CURRENCY_DecimalPlaces_NotNumeric Then
                    Return "CURRENCY_DecimalPlaces_NotNumeric"
                Else
                    Return "NUMBER_DecimalPlaces_NotNumeric"
                End If
            ' Same pattern as the branch above, for a negative decimal-places argument.
            Case ErrorTypes.CURRENCY_DecimalPlaces_Negative, ErrorTypes.NUMBER_DecimalPlaces_Negative
                Dim str As String
                If et = ErrorTypes.CURRENCY_DecimalPlaces_Negative Then
                    str = "CURRENCY"
                Else
                    str = "NUMBER"
                End If
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The " & str & " macro can not accept negative values for decimal places parameter (parameter 2).  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                If et = ErrorTypes.CURRENCY_DecimalPlaces_Negative Then
                    Return "CURRENCY_DecimalPlaces_Negative"
                Else
                    Return "NUMBER_DecimalPlaces_Negative"
                End If
            ' Unlike the other dialogs, this one is a Yes/No question and not a critical error
            ' box.
            Case ErrorTypes.FunctionOnlyAvailableInPRO
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    ' A Yes answer opens a licensing page through Browser.Open; No only closes the
                    ' dialog. Either way the same code is returned.
                    Dim syntaxMsg As MsgBoxResult = MsgBox("The function you are trying to perform is only available in the Pro or RFID versions of the software. Would you like to see more information about the Pro or RFID versions?", MsgBoxStyle.YesNo, "Formula Syntax Error")
                    If syntaxMsg = MsgBoxResult.Yes Then
                        Browser.Open("http://www.midadex.example/labelsoftware/#Licensing", " for software licensing information")
                    End If
                End If
                Return "Function_Not_Available_In_This_Version"
            ' No_Linked_Tables and No_Data_Linked show identical dialog text but return different
            ' codes, so callers can still tell them apart.
            Case ErrorTypes.No_Linked_Tables
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "No external or embedded data sources are associated with this project.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "No_Linked_Tables"
            Case ErrorTypes.Bad_Table_Index
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The table index is not valid." & vbCrLf & "Use a valid index from 1 to the number of tables associated with the project.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "Bad_Table_Index"
            Case ErrorTypes.No_Data_Linked
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "No external or embedded data sources are associated with this project.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "No_Data_Linked"
            ' Building this message reads canvas.LabelFields.FieldCount. So whenever the dialog
            ' will be shown, the caller must pass a non-null canvas, because the parameter
            ' defaults to Nothing.
            Case ErrorTypes.LabelField_Index_OutOfBounds
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The LabelField index specified is out of bounds." & vbCrLf & "Use a valid index from 1 to " & canvas.LabelFields.FieldCount & ".", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ' A non-empty appendedMessage is wrapped in parentheses after the code. For
                ' example, "7" gives "LabelField_Index_OutOfBounds(7)", and an empty one gives the
                ' bare code.
                If appendedMessage = "" Then
                    Return "LabelField_Index_OutOfBounds"
                Else
                    Return "LabelField_Index_OutOfBounds" & "(" & appendedMessage & ")"
                End If
            Case ErrorTypes.Bad_LabelField_Index
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    ' This dialog reads canvas.LabelFields.FieldCount as well, so the non-null
                    ' canvas rule above applies here too.
                    MsgBox("The expression could not be resolved." & vbCrLf & "The LabelField index is not valid." & vbCrLf & "Use a valid index from 1 to " & canvas.LabelFields.FieldCount & ".", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ' The row, column and field index cases below use the same suffix rule.
                If appendedMessage = "" Then
                    Return "Bad_LabelField_Index"
                Else
                    Return "Bad_LabelField_Index" & "(" & appendedMessage & ")"
                End If
            ' Row and column bounds are described as 1-based in the dialog text.
            Case ErrorTypes.Row_Index_OutOfBounds
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The row index specified is out of bounds." & vbCrLf & "Use a valid index from 1 to the number of rows in the respected table.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                If appendedMessage = "" Then
                    Return "Row_Index_OutOfBounds"
                Else
                    Return "Row_Index_OutOfBounds" & "(" & appendedMessage & ")"
                End If
            Case ErrorTypes.Col_Index_OutOfBounds
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The columns index specified is out of bounds." & vbCrLf & "Use a valid index from 1 to the number of columns in the respected table.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                If appendedMessage = "" Then
                    Return "Col_Index_OutOfBounds"
                Else
                    Return "Col_Index_OutOfBounds" & "(" & appendedMessage & ")"
                End If
            Case ErrorTypes.Bad_Field_Index
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The Field parameters are not valid." & vbCrLf & vbCrLf & "Use the form: Table(x).Field(y,z)" & vbCrLf & "where y is a row index and z is a column index.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                If appendedMessage = "" Then
                    Return "Bad_Field_Index"
                Else
                    Return "Bad_Field_Index" & "(" & appendedMessage & ")"
                End If
            Case ErrorTypes.Expected__Rows_Columns_Field_or_FieldName
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "Expected '.Rows','.Columns', '.Field(y,z)' or '.FieldName(y,name)' not found immediately following the Table(x) reference.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "Expected:_Rows_Columns_Field_or_FieldName"
            ' Here appendedMessage appears only inside the dialog text, not in the returned code.
            Case ErrorTypes.Unknown_TABLEMacro_
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "An unknown Table Macro was specifed. - " & appendedMessage & vbCrLf & "Only '.Rows','.Columns', '.Field(y,z)' or '.FieldName(y,name)' can be specified following a Table(x) reference.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "Unknown_TABLEMacro_"
            ' The dialog states a valid range of 0 to 255 for CHR codes. Bad_Chr_Value covers a
            ' value that is not numeric at all.
            Case ErrorTypes.Chr_ChrCode_OutOfBounds
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The character code specified for the CHR function is out of bound." & vbCrLf & "Keep values in the range of 0-255.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "Chr_ChrCode_OutOfBounds"
            Case ErrorTypes.Bad_Chr_Value
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The character code specified was not a valid numerical value." & vbCrLf & "Keep values in the range of 0-255.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "Bad_Chr_Value"
            Case ErrorTypes.Bad_ISO7094_Value
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved and a ISO7094 check character cannot be calculated." & vbCrLf & "The parameter specified was not a valid uppercase alphanumeric value.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "Bad_ISO7094_Value"
            Case ErrorTypes.Bad_MOD10_Value
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved and a MOD10 value could not be calculated." & vbCrLf & "The parameter specified was not a valid whole number.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "Bad_MOD10_Value"
            ' The LEFT, RIGHT and MID cases each pair a "not numeric" code with a "not positive"
            ' code. Their dialogs repeat the expected call form, built with Chr(34) for the quote
            ' marks.
            Case ErrorTypes.LEFT_Length_NotNumeric
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The length provided to the LEFT function was not a numeric value." & vbCrLf & vbCrLf & "Use the form: LEFT(" & Chr(34) & "str" & Chr(34) & ",x) where 'str' is a text string encapsulated in quotes and x is a positive number specifing the number of charaters to return.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "LEFT_Length_NotNumeric"
            Case ErrorTypes.LEFT_Length_NotPositive
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The length provided to the LEFT function was not a positive value. Negative values are invalid." & vbCrLf & vbCrLf & "Use the form: LEFT(" & Chr(34) & "str" & Chr(34) & ",x) where 'str' is a text string encapsulated in quotes and x is a positive number specifing the number of charaters to return.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "LEFT_Length_NotPositive"
            Case ErrorTypes.RIGHT_Length_NotPositive
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The length provided to the RIGHT function was not a positive value. Negative values are invalid." & vbCrLf & vbCrLf & "Use the form: RIGHT(" & Chr(34) & "str" & Chr(34) & ",x) where 'str' is a text string encapsulated in quotes and x is a positive number specifing the number of charaters to return.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "RIGHT_Length_NotPositive"
            Case ErrorTypes.RIGHT_Length_NotNumeric
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The length provided to the RIGHT function was not a numeric value." & vbCrLf & vbCrLf & "Use the form: RIGHT(" & Chr(34) & "str" & Chr(34) & ",x) where 'str' is a text string encapsulated in quotes and x is a positive number specifing the number of charaters to return.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "RIGHT_Length_NotNumeric"
            Case ErrorTypes.MID_StartIndex_NotNumeric
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The start index provided to the MID function was not a numeric value." & vbCrLf & vbCrLf & "Use the form: MID(" & Chr(34) & "str" & Chr(34) & ",x,y) where 'str' is a text string encapsulated in quotes and x is a positive number specifing the start index and y is the number of charaters to return.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "MID_StartIndex_NotNumeric"
            Case ErrorTypes.MID_StartIndex_NotPositive
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The start index provided to the MID function was not a positive numeric value." & vbCrLf & vbCrLf & "Use the form: MID(" & Chr(34) & "str" & Chr(34) & ",x,y) where 'str' is a text string encapsulated in quotes and x is a positive number specifing the start index and y is the number of charaters to return.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "MID_StartIndex_NotPositive"
            Case ErrorTypes.MID_LengthIndex_NotNumeric
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The length value provided to the MID function was not a numeric value." & vbCrLf & vbCrLf & "Use the form: MID(" & Chr(34) & "str" & Chr(34) & ",x,y) where 'str' is a text string encapsulated in quotes and x is a positive number specifing the start index and y is the number of charaters to return.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "MID_LengthIndex_NotNumeric"
            Case ErrorTypes.MID_LengthIndex_NotPositive
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The length value provided to the MID function was not a positive numeric value." & vbCrLf & vbCrLf & "Use the form: MID(" & Chr(34) & "str" & Chr(34) & ",x,y) where 'str' is a text string encapsulated in quotes and x is a positive number specifing the start index and y is the number of charaters to return.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "MID_LengthIndex_NotPositive"
            ' For MID, the dialog asks for a start index from 1 to the text length.
            Case ErrorTypes.MID_StartIndex_OutOfBounds
                If displaySyntaxError And returnOnly = False Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The start index provided to the MID function was out of bounds.  Use a value from 1 to the length of the text." & vbCrLf & vbCrLf & "Use the form: MID(" & Chr(34) & "str" & Chr(34) & ",x,y) where 'str' is a text string encapsulated in quotes and x is a positive number specifing the start index and y is the number of charaters to return.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                Return "MID_StartIndex_OutOfBounds"
            ' Reached by any ErrorTypes value not listed above, returning the empty string set at
            ' the top.
            Case Else
                Return returnValue

        End Select

    End Function
    ''' <summary>
    ''' Wraps ToolTip1's text for txFormula. The setter adds the F1 hint only if it is missing, so
    ''' the text read back from the getter can be assigned again without doubling the hint.
    ''' </summary>
    Public Property ToolTipValue() As String
        Get
            ' Returns the text as stored, including the appended F1 hint.
            Return ToolTip1.GetToolTip(txFormula)
        End Get
        Set(value As String)
            ' The last Len(suffix) characters are compared with the hint. "Enter a formula"
            ' becomes "Enter a formula [Press F1 for more help]", while a value that already ends
            ' with the hint is stored unchanged.
            If Microsoft.VisualBasic.Right(value, Len(" [Press F1 for more help]")) <> " [Press F1 for more help]" Then
                ToolTip1.SetToolTip(txFormula, value & " [Press F1 for more help]")
            Else
                ToolTip1.SetToolTip(txFormula, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The formula text is txFormula.Text itself, with no separate backing field, so setting it
    ''' replaces what the user sees in the box.
    ''' </summary>
    Public Property formula() As String
        Get
            Return txFormula.Text
        End Get
        Set(value As String)
            txFormula.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Evaluates the current formula for label mlabelNumber and returns its value as text, or ""
    ''' when resolveExpression returns no node. silent and colorOffset are passed on to
    ''' resolveExpression, and colorOffset also shifts the range of the initial coloring. On a
    ''' runtime error the handler reports through Debugger.errorOut and the function ends without a
    ''' Return, so it yields the String default, Nothing.
    ''' </summary>
    Public Function resolveValue(ByVal mlabelNumber As Integer, ByVal silent As Boolean, Optional ByVal colorOffset As Integer = 0) As String
        ' Unstructured error handling: any runtime error below jumps straight to overallError,
        ' skipping the selection restore and the return.
        On Error GoTo overallError
        ' The validity flag starts True for each run; presumably the parsing code clears it when
        ' it finds a problem.
        isFormula_Valid = True
        ' Variables from a previous evaluation are discarded, so a formula can only read values it
        ' assigned during this same call.
        variableList.Clear()

        Dim myNode As formulaNode
        ' The text is taken once up front, so parsing works on a fixed string even though coloring
        ' changes the control's formatting.
        Dim localFormula As String = formula()
        ' Stored in the labelNumber field so that later parsing code can reach it without being
        ' passed it.
        labelNumber = mlabelNumber

        ' Works out maxRows, the largest row count among the linked tables. It stays 0 if there is
        ' no data set, the collection is empty, or entry 1 (or its table) is Nothing. In that last
        ' case it stays 0 even when later entries do have tables.
        If mLinkedDataSet Is Nothing Then
            maxRows = 0
        ElseIf mLinkedDataSet.AllLinkedData.Count = 0 Then
            maxRows = 0
        ElseIf mLinkedDataSet(1) Is Nothing Then
            maxRows = 0
        ElseIf mLinkedDataSet(1).linkedDataTable Is Nothing Then
            maxRows = 0
        Else
            maxRows = 0
            ' The collection is indexed from 1 to Count, matching its 1-based indexer.
            For i As Integer = 1 To mLinkedDataSet.AllLinkedData.Count
                ' Entries whose table is Nothing are skipped. For example, tables with 10 and 25
                ' rows and one missing table give maxRows = 25.
                If CType(mLinkedDataSet.AllLinkedData(i), LinkedData).linkedDataTable IsNot Nothing Then
                    If maxRows < CType(mLinkedDataSet.AllLinkedData(i), LinkedData).linkedDataTable.Rows.Count Then
                        maxRows = CType(mLinkedDataSet.AllLinkedData(i), LinkedData).linkedDataTable.Rows.Count
                    End If
                End If
            Next
        End If

        ' The caret position is saved before coloring and parsing, which run on the same text box,
        ' so it can be put back afterwards.
        Dim formulaSelectionStart As Integer = txFormula.SelectionStart

        ' Resets the shared index field to 1 before resolveExpression starts reading the formula.
        index = 1

        ' An empty box is not colored. Otherwise the whole text, shifted by colorOffset, is set to
        ' the normal-word color before parsing starts.
        If Not txFormula.TextLength <= 0 Then
            makeColor(colorOffset + 0, txFormula.TextLength, EntityColor_NormalWord)
        End If
        myNode = resolveExpression(localFormula, silent, colorOffset)


        ' The saved caret is restored only if it is not -1 and still falls within the current text
        ' length; otherwise the current selection is left as it is.
        If formulaSelectionStart <> -1 And formulaSelectionStart <= txFormula.Text.Length Then
            txFormula.SelectionStart = formulaSelectionStart
        End If


        ' A missing node gives an empty result rather than Nothing.
        If Not (myNode Is Nothing) Then
            Return myNode.value
        Else
            Return ""
        End If

' Error handler: reports the failure under the "FormulaControl:resolveValue" tag and falls through
' to End Function.
overallError:
        Debugger.errorOut("FormulaControl:resolveValue", False, True, 0, Nothing)

    End Function

    ''' <summary>
    ''' Looks up a formula variable by name. An unknown name is returned unchanged, so text that was
    ''' never assigned passes through as itself. Lookups use variableList's key comparison, whatever
    ''' the dictionary was built with.
    ''' </summary>
    Private Function dereference(ByVal variableName As String) As String
        If variableList.ContainsKey(variableName) Then
            Return variableList(variableName)
        Else
            Return variableName
        End If
    End Function
    ''' <summary>
    ''' Inserts or overwrites a variable, so a second assignment to the same name replaces the first
    ''' value rather than throwing on a duplicate key.
    ''' </summary>
    Private Sub setVariable(ByVal variableName As String, ByVal variableValue As String)
        ' ContainsKey is checked first because Add would fail on a key that already exists.
        If variableList.ContainsKey(variableName) Then
            variableList(variableName) = variableValue
        Else
            variableList.Add(variableName, variableValue)
        End If
    End Sub

End Class
