Partial Class DDShape
    Inherits DDSubComponent

    'Component overrides dispose to clean up the component list.
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo genericErrHandler
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)

        Exit Sub
genericErrHandler:
        errorOut("DDShape:Dispose", False, True, 0, Nothing)

    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        componentID = DDComponentType.shape
        Me.Name = "DDShape"
        ToolTip1.SetToolTip(Me, "Shape component")
    End Sub

End Class
