Partial Class DDLine
    Inherits DDSubComponent

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Do not modify it using the code editor.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo ErrorHandler

        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDLine:Dispose", False, True, 0, Nothing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.componentID = 4
        '
        'DDLine
        '
        Me.Name = "DDLine"

        Me.Size = New System.Drawing.Size(96, 96)
        Me.ToolTip1.SetToolTip(Me, "Line component")

    End Sub

#End Region

End Class
