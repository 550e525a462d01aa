''' <summary>
''' Wraps a text box that accepts only numbers in the current culture's format and keeps a
''' precisionNumber behind the displayed text. The Value and Text setters store that number as
''' original, write a formatted copy into the text box and then clear changed. The TextChanged
''' handler sets changed, filters the typed text by sign and decimal rules, and raises ValueChanged.
''' The getters return the stored number while nothing has been edited, and otherwise parse whatever
''' text is shown.
''' </summary>
Public Class NumberBox

    Public Event ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Sub New()
        MyBase.New()


        On Error GoTo oops

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Exit Sub
oops:
        errorOut(New StackTrace, "NumberBox:New")
    End Sub

    Public my_numberOfDecimalPlaces As Integer = 0
    Dim mpositiveNumbersOnly As Boolean
    Dim original As precisionNumber
    Dim changed As Boolean ' detect when user changes contents so we don't return
    ' out of date "original" value

    Public Property numberOfDecimalPlaces() As Integer
        Get
            Return my_numberOfDecimalPlaces
        End Get
        Set(ByVal newDeminalPlaces As Integer)
            my_numberOfDecimalPlaces = newDeminalPlaces
        End Set
    End Property

    Public Property positiveNumbersOnly() As Boolean
        Get
            Return mpositiveNumbersOnly
        End Get
        Set(ByVal value As Boolean)
            mpositiveNumbersOnly = value
        End Set
    End Property

    Public Property Value() As precisionNumber
        Get
            ' While unedited, the stored number is returned whole, so digits cut from the display
            ' are not lost.
            If Not changed AndAlso original IsNot Nothing Then
                Return original
            Else
                If Trim(dataTextBoxField.Text) <> "" Then
                    Return New precisionNumber(dataTextBoxField.Text)
                Else
                    ' A blank or whitespace-only box reads as zero.
                    Return New precisionNumber("0")
                End If
            End If
        End Get
        Set(ByVal newNumber As precisionNumber)
            original = newNumber
            Dim toPrependToIntegerPart As String = ""
            ' The culture's negative sign is added only when the integer part does not already
            ' start with it, so it never appears twice.
            If Not newNumber.isPositive AndAlso Microsoft.VisualBasic.Left(newNumber.int, 1) <> System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then toPrependToIntegerPart = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign

            If newNumber.fraction <> "0" Then
                ' The fraction is truncated, not rounded: int "3", fraction "14159" and two places
                ' give "3.14" with a "." separator. With zero places "3." is written, and the
                ' TextChanged filter then cuts it to "3".
                dataTextBoxField.Text = toPrependToIntegerPart + newNumber.int + System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator + Microsoft.VisualBasic.Left(newNumber.fraction, numberOfDecimalPlaces)
            Else
                dataTextBoxField.Text = toPrependToIntegerPart + newNumber.int
            End If
            ' Writing the text raises TextChanged, which sets changed, so it must be cleared
            ' afterwards or the getters would ignore the stored number.
            changed = False
        End Set
    End Property

    ''' <summary>
    ''' Behaves like Value but works with the number's string form, and a blank box reads as "0".
    ''' </summary>
    Overrides Property Text() As String
        Get
            If Not changed AndAlso original IsNot Nothing Then
                Return original.Value
            Else
                If Trim(dataTextBoxField.Text) <> "" Then
                    Dim pn As New precisionNumber(dataTextBoxField.Text)
                    Return pn.Value
                Else
                    Return "0"
                End If
            End If
        End Get
        Set(ByVal value As String)
            Dim newValue As New precisionNumber(value)
            original = newValue
            Dim toPrependToIntegerPart As String = ""
            If Not newValue.isPositive AndAlso Microsoft.VisualBasic.Left(newValue.int, 1) <> System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then toPrependToIntegerPart = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign

            If newValue.fraction <> "0" Then
                dataTextBoxField.Text = toPrependToIntegerPart + newValue.int + System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator + Microsoft.VisualBasic.Left(newValue.fraction, numberOfDecimalPlaces)
            Else
                dataTextBoxField.Text = toPrependToIntegerPart + newValue.int
            End If
            changed = False
        End Set
    End Property

    Private Sub NumberBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        On Error GoTo errorOut

        ' The control's height follows the inner text box, then the box is stretched to the
        ' control's size.
        Me.Height = dataTextBoxField.Height
        dataTextBoxField.Size = Me.Size
        Exit Sub
errorOut:
        errorOut(New StackTrace, "NumberBox:NumberBox_Resize")
    End Sub

    Private Sub dataTextBoxField_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dataTextBoxField.TextChanged

        On Error GoTo errorOut

        ' Any edit, including one made by the filter below, marks the stored number as out of
        ' date.
        changed = True

        ' A lone decimal separator is left as it is, with no ValueChanged, so the user can go on
        ' to type a fraction.
        If dataTextBoxField.Text = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator And numberOfDecimalPlaces <> 0 Then Exit Sub

        If IsNumeric(dataTextBoxField.Text) Then
            ' Assigning the text here raises TextChanged again, so the filter runs once more on
            ' the new text and ValueChanged can fire more than once for one edit.
            If positiveNumbersOnly AndAlso Microsoft.VisualBasic.Left(Trim(dataTextBoxField.Text), 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then dataTextBoxField.Text = ""
            ' A trailing negative sign that IsNumeric accepts is stripped.
            If Microsoft.VisualBasic.Right(dataTextBoxField.Text, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                dataTextBoxField.Text = Microsoft.VisualBasic.Left(dataTextBoxField.Text, Len(dataTextBoxField.Text) - 1)
            End If
            ' With zero decimal places everything from the separator on is dropped.
            If numberOfDecimalPlaces = 0 Then dataTextBoxField.Text = Split(dataTextBoxField.Text, System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(0)
        Else
            If Not positiveNumbersOnly Then
                If Microsoft.VisualBasic.Left(dataTextBoxField.Text, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then

                    ' Non-numeric text survives only as a bare negative sign or a sign followed by
                    ' a number: "-" is kept while "-x" or "12a" is cleared.
                    If (Len(dataTextBoxField.Text) = 1) Or IsNumeric(Microsoft.VisualBasic.Right(dataTextBoxField.Text, Len(dataTextBoxField.Text) - 1)) Then
                        If numberOfDecimalPlaces = 0 Then dataTextBoxField.Text = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & Split(Microsoft.VisualBasic.Right(dataTextBoxField.Text, Len(dataTextBoxField.Text) - 1), System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(0)
                    Else
                        dataTextBoxField.Text = ""
                    End If
                Else
                    dataTextBoxField.Text = ""
                End If
            Else
                dataTextBoxField.Text = ""
            End If
        End If
        ' Raised after filtering, so handlers see the corrected text.
        RaiseEvent ValueChanged(sender, e)
        Exit Sub
errorOut:
        errorOut(New StackTrace, "NumberBox:dataTextBoxField_TextChanged")
    End Sub
End Class
