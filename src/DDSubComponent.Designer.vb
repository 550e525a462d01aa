Partial Class DDSubComponent
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorOut
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            If IsNothing(Me.mMetaFile) = False Then
                Me.mMetaFile.Dispose()
            End If
            If IsNothing(Me.ToolTip1) = False Then
                Me.ToolTip1.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        Me.mMetaFile = Nothing
        Me.ToolTip1 = Nothing
        Exit Sub
errorOut:
        Debugger.errorOut("DDSubComponent:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Protected WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip1.AutomaticDelay = 1500
        '
        'DDSubComponent
        '
        Me.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.Name = "DDSubComponent"
        Me.Size = New System.Drawing.Size(128, 64)

    End Sub
End Class
