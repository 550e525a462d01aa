Option Strict Off
Option Explicit On

Partial Class DDText

#Region "Windows Form Designer generated code "
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorH
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        Exit Sub
errorH: Call Debugger.errorOut("DDText:Dispose", False, True, 0, Nothing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.BackColor = System.Drawing.Color.Transparent
        Me.componentID = 1
        Me.Name = "DDText"
        Me.Size = New System.Drawing.Size(168, 128)
        ToolTip1.SetToolTip(Me, "Text component")
    End Sub
#End Region

End Class
