Partial Class DDBarCode_Aztec
    Inherits DDLinkedSubComponent

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Barcode1 As MidaDex.Windows.Forms.AztecBarcode.AztecBarcode

    'Overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorOut
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            If Not (propertyWindow_DDSubComponent Is Nothing) Then
                propertyWindow_DDSubComponent.Dispose()
                propertyWindow_DDSubComponent = Nothing
            End If
        End If
        MyBase.Dispose(disposing)
        Return
errorOut:
        Debugger.errorOut("DDBarcode_Aztec:Dispose", False, True, 0, Nothing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Barcode1 = New MidaDex.Windows.Forms.AztecBarcode.AztecBarcode
        Me.SuspendLayout()
        '
        'Barcode1
        '
        Me.componentID = 1
        '
        'DDBarcode_Aztec
        '
        Me.Controls.Add(Me.Barcode1)
        Me.Name = "DDBarcode_Aztec"
        Me.Size = New System.Drawing.Size(136, 120)
        Me.ToolTip1.SetToolTip(Me, "Barcode component")
        Me.ResumeLayout(False)

    End Sub
End Class
