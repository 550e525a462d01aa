' Implements the editing side of a formula-entry control: it sizes the formula text box to the
' control, colours ranges of it, decides from each key press whether colouring may happen, raises
' a submit event on Enter, and applies "name = value" assignments found in a parsed node list.
' OkToMakeColor is the shared switch: OnLoad and the KeyDown handler set it, and makeColor reads
' it. formulaNode is the unit of the parsed list. ErrorTypes and the two delegates define the
' codes and event signatures the control exposes.
Imports System.XML

Partial Public Class FormulaControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Colouring is enabled before resolveValue runs, so any makeColor call made during the first
    ''' resolution is not skipped.
    ''' </summary>
    Protected Overloads Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        OkToMakeColor = True
        resolveValue(labelNumber, True, 0)
    End Sub

    ''' <summary>
    ''' Walks the 1-based collection looking for a value node, then an "=" operator node, then a
    ''' node with no operator, and hands that last node's value to setVariable under the remembered
    ''' name; any other operator resets the scan.
    ''' </summary>
    Private Sub evaluateAllVariables(ByRef formulaEntities As Collection)
        Dim currentNode As formulaNode
        Dim lookingIndex As Integer = 1
        Dim lookingVariable As Boolean
        Dim currentVariable As String = ""
        Dim lookingOperator As String = ""
        Dim parsingModeString As String = ""

        lookingVariable = False
        Do While formulaEntities.Count >= lookingIndex
            currentNode = formulaEntities.Item(lookingIndex)
            If currentNode.value <> "" And parsingModeString = "" Then
                If variableList.ContainsKey(currentNode.value) Then lookingVariable = True
                currentVariable = currentNode.value
            ElseIf currentNode.operator = "=" Then
                parsingModeString = currentNode.operator
            ElseIf currentNode.operator <> "" Then
                currentVariable = ""
                parsingModeString = ""
            ElseIf parsingModeString = "=" Then
                setVariable(currentVariable, dereference(currentNode.value))
                currentNode.value = ""
                ' The "=" node is removed before the name node so that index lookingIndex - 2
                ' still points at the name; e.g. [x, =, 5] at index 3 becomes a single emptied
                ' node at index 1.
                formulaEntities.Remove(lookingIndex - 1)
                formulaEntities.Remove(lookingIndex - 2)
                ' Net step after the increment is -2, which lands on the emptied node's new
                ' position so scanning resumes there.
                lookingIndex -= 3
                parsingModeString = ""
            End If
            lookingIndex += 1
        Loop
    End Sub
    ''' <summary>
    ''' A length of -1 keeps the current selection length and only moves the start before
    ''' recolouring.
    ''' </summary>
    Private Sub makeColor(ByVal start As Integer, ByVal length As Integer, ByVal color As Color)
        ' Calls are ignored while OkToMakeColor is False, which the KeyDown handler sets for
        ' editing, navigation and modifier keys.
        If Not OkToMakeColor Then Exit Sub

        txFormula.SelectionStart = start
        If length > -1 Then txFormula.SelectionLength = length
        txFormula.SelectionColor = color
    End Sub

    ''' <summary>
    ''' Repeats Replace until the text stops changing, so overlapping runs collapse fully; e.g.
    ''' three spaces with find "  " and replace " " become two spaces, then one.
    ''' </summary>
    Private Function replaceAll(ByVal source As String, ByVal strFind As String, ByVal strReplace As String) As String
        On Error GoTo errorOut

        replaceAll = Replace(source, strFind, strReplace)
        Do While replaceAll <> Replace(replaceAll, strFind, strReplace)
            replaceAll = Replace(replaceAll, strFind, strReplace)
        Loop
        Exit Function

errorOut:
        errorOut(New StackTrace, "FormulaControl:replaceAll")
    End Function
    ''' <summary>
    ''' Rejects strings exactly equal to "NaN" or "Infinity" even when IsNumeric accepts them; the
    ''' comparison is case-sensitive.
    ''' </summary>
    Function isFinite(ByVal num As String) As Boolean
        If IsNumeric(num) Then
            If num = "NaN" Then Return False
            If num = "Infinity" Then Return False
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub Formula_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error GoTo errorOut

        txFormula.Size = Me.Size
        Exit Sub
errorOut:
        errorOut(New StackTrace, "NumberBox:NumberBox_Resize")
    End Sub

    ''' <summary>
    ''' Backspace, Delete, the arrow keys and Shift, Alt and Ctrl turn colouring off; any other key
    ''' turns it back on.
    ''' </summary>
    Private Sub txFormula_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txFormula.KeyDown
        If e.KeyCode = Keys.Back Or e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Menu Or e.KeyCode = Keys.ControlKey Then
            OkToMakeColor = False
            Exit Sub
        End If
        OkToMakeColor = True
    End Sub

    Private Sub txFormula_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txFormula.KeyUp
        On Error GoTo errorOut

        If e.KeyCode = Keys.Enter Then
            ' Enter submits the formula; every other key is passed on as a KeyUp event with the
            ' text box as sender.
            RaiseEvent NewForumulaSubmitted(Me)
        Else
            RaiseEvent KeyUp(sender, e)
        End If

        Exit Sub
errorOut:
        errorOut(New StackTrace, "FormulaControl:txFormula_KeyDown")
    End Sub

    ''' <summary>
    ''' Holds either an operand in value or a symbol in operator. The one-argument constructor
    ''' leaves the other field Nothing, which VB string comparison treats as equal to "".
    ''' </summary>
    Private Class formulaNode
        Public value As String
        Public [operator] As String

        Public Sub New()
            value = ""
            [operator] = ""
        End Sub

        Public Sub New(ByVal formulaValue As String, Optional ByVal MakeOperator As Boolean = False)
            If MakeOperator Then
                [operator] = formulaValue
            Else
                value = formulaValue
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Each member has an explicit integer value, so adding or reordering members does not shift
    ''' existing codes.
    ''' </summary>
    Public Enum ErrorTypes As Integer
        None = 0
        ParseError = 1
        No_Linked_Tables = 2
        Bad_Table_Index = 3
        No_Data_Linked = 4
        Row_Index_OutOfBounds = 5
        Col_Index_OutOfBounds = 6
        Bad_Field_Index = 7
        Expected__Rows_Columns_Field_or_FieldName = 8
        Unknown_TABLEMacro_ = 9
        Chr_ChrCode_OutOfBounds = 10
        Bad_Chr_Value = 11
        LEFT_Length_NotNumeric = 12
        LEFT_Length_NotPositive = 13
        RIGHT_Length_NotPositive = 14
        RIGHT_Length_NotNumeric = 15
        MID_StartIndex_NotNumeric = 16
        MID_StartIndex_NotPositive = 17
        MID_LengthIndex_NotNumeric = 18
        MID_LengthIndex_NotPositive = 19
        MID_StartIndex_OutOfBounds = 20
        UnTerminatedStringConstant = 21
        FunctionOnlyAvailableInPRO = 22
        CURRENCY_Expression_NotNumeric = 23
        CURRENCY_DecimalPlaces_NotNumeric = 24
        CURRENCY_DecimalPlaces_Negative = 25
        NUMBER_Expression_NotNumeric = 26
        NUMBER_DecimalPlaces_NotNumeric = 27
        NUMBER_DecimalPlaces_Negative = 28
        NUMBER_UseParenForNeg_NotBoolean = 29
        NUMBER_GroupDigits_NotBoolean = 30
        BASE2_Expression_NotNumeric = 31
        BASE2_Offset_NotNumeric = 32
        BASE4_Expression_NotNumeric = 33
        BASE4_Offset_NotNumeric = 34
        Cannot_Subtract_Text = 35
        Cannot_Muliply_Text = 36
        Cannot_Divide_Text = 37
        Too_Many_Parameters = 38
        Too_Few_Parameters = 39
        FieldName_DoesNotExist = 40
        NoClosingParan = 41
        NoOpeningParan = 42
        LabelField_Index_OutOfBounds = 43
        Bad_LabelField_Index = 44
        Bad_ISO7094_Value = 45
        Bad_MOD10_Value = 46
        GeneralError = 47
    End Enum

    ''' <summary>
    ''' Signatures for the KeyUp and NewForumulaSubmitted events raised from the KeyUp handler.
    ''' </summary>
    Public Delegate Sub KeyUpEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Delegate Sub NewForumulaSubmittedEventHandler(ByVal sender As FormulaControl)
End Class
