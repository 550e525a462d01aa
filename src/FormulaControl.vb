' Provides a Windows Forms user control in which formulas are typed into a rich text box, with a
' help string listing the supported operators, variables and functions. Both constructors run the
' designer setup and then attach the help text. The canvas constructor and the setCanvas property
' also take the linked data set from the canvas's owner label component. Errors in the
' constructors and in Dispose go to Debugger.errorOut. IsExpressionValueSetAsError compares an
' evaluated expression with the known error messages and updates the shared isFormula_Valid flag
' as a side effect.
Option Strict Off
Option Explicit On

Imports MidaDex.Formulacontrol
Imports System.text
Imports System.Collections.Generic

Partial Public Class FormulaControl
	Inherits System.Windows.Forms.UserControl

       Private EntityColor_ReservedWord As System.Drawing.Color = System.Drawing.Color.Blue
       Private EntityColor_NormalWord As System.Drawing.Color = System.Drawing.Color.Black
       Private EntityColor_RFIDValuePrefix As System.Drawing.Color = System.Drawing.Color.Green
       Public RFIDColoring As Boolean = False
	Private canvas As DDCanvas
	Dim mLinkedDataSet As LinkedDataSet = Nothing
	''' <summary>
	''' This is the inclusive upper bound of the error types scanned by IsExpressionValueSetAsError,
	''' so types 1 through 47 are checked.
	''' </summary>
	Dim lastErrorTypeIndex As Integer = 47
	Dim maxRows As Integer = 1
	Dim labelNumber As Integer = 1

	Public isFormula_Valid As Boolean = False

	Public Sub New()
		MyBase.New()
		On Error GoTo ExceptionHandler
		'This call is required by the Windows Form Designer.
		InitializeComponent()

		' After InitializeComponent, the control is 128 by 32. Copying that size stretches the 120
		' by 32 designer text box to fill the control.
		Me.txFormula.Size = Me.Size
           Me.setHelpString()
		Exit Sub

ExceptionHandler:
		Call Debugger.errorOut("FormulaControl:New", False, True, 0, Nothing)

	End Sub

	Public Sub New(ByRef canvas As DDCanvas)
		MyBase.New()
		On Error GoTo ExceptionHandler
		'This call is required by the Windows Form Designer.
		InitializeComponent()

		' If canvas is Nothing, the next line throws before setHelpString runs. The handler then
		' reports the error and the text box is left without help text.
		Me.canvas = canvas
		' This keeps the data set reference that the Table(id) functions in the help text
		' describe. setCanvas refreshes it in the same way.
		Me.mLinkedDataSet = canvas.OwnerLabelComponent.ExternalDataSet
		Call setHelpString()
		Exit Sub

ExceptionHandler:
		Call Debugger.errorOut("FormulaControl:New", False, True, 0, Nothing)

	End Sub
	''' <summary>
	''' The text is built line by line with vbCr breaks and vbTab indents, then registered with the
	''' help provider for txFormula. The designer has already enabled ShowHelp for txFormula.
	''' </summary>
	Private Sub setHelpString()
		Dim helpText As String
		helpText = "The Formula Control can be used to create more complex values"
		helpText = helpText & vbCr & vbTab & "Operators include: " & vbCr & vbTab & "                   [/] divide   " & vbTab & vbTab & vbTab & "[*] multiply" & vbTab & vbTab & vbTab & "[&] concatenate words" & vbCr & vbTab & "                   [-] subtract" & vbTab & vbTab & vbTab & "[+] add"
		helpText = helpText & vbCr & vbTab & "Variables include: " & vbCr & vbTab & "                   L#                    " & vbTab & vbTab & " Label number" & vbCr & vbTab & "                   T#                    " & vbTab & vbTab & " Total number of labels"
		helpText = helpText & vbCr & vbTab & "String operations: (Text should be encapsulated in quotes.)" & vbCr & vbTab & "                   Len(""source"")    " & vbTab & vbTab & "Returns the length of [source] text" & vbCr & vbTab & "                   Chr(charcode)    " & vbTab & vbTab & "Returns the character associated with the specified [charcode]." & vbCr & vbTab & "                   Left(""source"",x) " & vbTab & vbTab & "Returns the first [x] characters in [source] starting from the left" & vbCr & vbTab & "                   Right(""source"",x)" & vbTab & vbTab & "Returns the first [x] characters in [source] starting from the right" & vbCr & vbTab & "                   Mid(""source"",x,y)" & vbTab & vbTab & "Returns a substring of [source] starting at position [x] of length [y]"
           helpText = helpText & vbCr & vbTab & "External data functions:" & vbCr & vbTab & "                   Table(id).Field(row,col)" & vbTab & "Returns the value in the linked data source [id] corresponding to the respective [row] and [col] " & vbCr & vbTab & "                   Table(id).Rows" & vbTab & vbTab & "Returns the number of rows of linked data source [id]" & vbCr & vbTab & "                   Table(id).Columns" & vbTab & vbTab & "Returns the number of columns of linked data source [id]"
		Call Me.myHelpProvider1.SetHelpString(Me.txFormula, helpText)

	End Sub

	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		On Error GoTo ExceptionHandler
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The data set reference is dropped whether or not disposing is true, before the base
		' class disposes.
		mLinkedDataSet = Nothing
		MyBase.Dispose(disposing)

		Exit Sub

ExceptionHandler:
		Call Debugger.errorOut("FormulaControl:Dispose", False, True, 0, Nothing)

	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
   Friend WithEvents myHelpProvider1 As MidaDex.myHelpProvider
   Friend WithEvents txFormula As System.Windows.Forms.RichTextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.txFormula = New System.Windows.Forms.RichTextBox
		Me.myHelpProvider1 = New MidaDex.myHelpProvider
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.AutomaticDelay = 1500
		'
		'txFormula
		'
		Me.txFormula.DetectUrls = False
		Me.txFormula.Location = New System.Drawing.Point(0, 0)
		Me.txFormula.Name = "txFormula"
		Me.myHelpProvider1.SetShowHelp(Me.txFormula, True)
		Me.txFormula.Size = New System.Drawing.Size(120, 32)
		Me.txFormula.TabIndex = 1
		Me.txFormula.Text = ""
		Me.ToolTip1.SetToolTip(Me.txFormula, "Formula help")
		'
		'FormulaControl
		'
		Me.Controls.Add(Me.txFormula)
		Me.Name = "FormulaControl"
		Me.Size = New System.Drawing.Size(128, 32)
		Me.ResumeLayout(False)

	End Sub

       ''' <summary>
       ''' These flags are Shared, so changing one affects every FormulaControl instance.
       ''' </summary>
       Public Shared displaySyntaxError As Boolean = False
       Public Shared displayGeneralError As Boolean = True

       Dim index As Integer
       Dim startOfStringIndex As Integer
       Dim initialSelectionStartIndex As Integer
       Dim variableList As New Dictionary(Of String, String)

       ''' <summary>
       ''' An empty expression returns False at once and leaves isFormula_Valid unchanged.
       ''' Otherwise, each error type's message is compared in turn. For example, a match on type 5
       ''' sets isFormula_Valid to False and returns True, while no match across types 1 to 47 sets
       ''' it to True.
       ''' </summary>
       Private Function IsExpressionValueSetAsError(ByVal expression As String) As Boolean
           If expression = "" Then Return False
           For i As Integer = 1 To lastErrorTypeIndex
               If expression = ErrorMessageFromErrorType(i, True, "", Nothing) Then
                   isFormula_Valid = False
                   Return True
               End If
           Next
           isFormula_Valid = True
           Return False
       End Function

       Public WriteOnly Property setCanvas As DDCanvas
           Set(value As DDCanvas)
               ' There is no error handler here, so passing Nothing fails on the following line
               ' after canvas has already been assigned.
               Me.canvas = value
               Me.mLinkedDataSet = value.OwnerLabelComponent.ExternalDataSet
           End Set
       End Property

       Dim OkToMakeColor As Boolean
       Public Event KeyUp As KeyUpEventHandler
       Public Event NewForumulaSubmitted As NewForumulaSubmittedEventHandler

   End Class
