''' <summary>
''' Error and trace reporting. Every failure is written to the trace; the user sees it in
''' frmErrorDisplay when the caller asks (showMsg) or when the debug level (/D=n) is 1 or more.
''' </summary>
Public Module Debugger
    ''' <summary>Set while an error is shown, so that drawing stops until it is answered.</summary>
    Public Erroring As Boolean = False
    ''' <summary>0: errors are only traced; 1: every error is shown; 2: trace messages and frmDebug too.</summary>
    Public debugThreshHold As Integer = 0

    Public Function DebugUsage() As String
        Return "/D=n sets the debug level: 0 traces errors only, 1 shows every error, 2 also traces each step and opens the debug window of each label."
    End Function

    Public Sub errorOut(ByVal location As String, Optional ByVal showMsg As Boolean = False, Optional ByVal clearError As Boolean = True, Optional ByVal errNumber As Integer = 0, Optional ByVal ex As Exception = Nothing)
        Dim description As String = Err.Description
        Dim details As String = ""
        If ex IsNot Nothing Then
            description = ex.Message
            details = ex.ToString()
        ElseIf Err.GetException() IsNot Nothing Then
            details = Err.GetException().ToString()
        End If
        If errNumber = 0 Then errNumber = Err.Number
        Trace.WriteLine(location & ": " & description & IIf(errNumber <> 0, " (" & errNumber & ")", ""))
        If showMsg Or debugThreshHold >= 1 Then
            Erroring = True
            Using f As New frmErrorDisplay(location, description, details, Err.Source, IIf(errNumber = 0, "", CStr(errNumber)), False)
                f.ShowDialog()
            End Using
            Erroring = False
        End If
        If clearError Then Err.Clear()
    End Sub

    Public Sub errorOut(ByVal trace As StackTrace, ByVal location As String)
        errorOut(location & vbNewLine & trace.ToString())
    End Sub

    Public Sub traceOut(ByVal msg As String)
        If debugThreshHold >= 2 Then Trace.WriteLine(msg)
    End Sub
End Module
