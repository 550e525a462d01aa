Partial Class DDBarCode_QRCode
    Inherits DDLinkedSubComponent

    ''' <summary>
    ''' Required designer variable.
    ''' </summary>
    ''' <remarks></remarks>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorHandler
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            If Not propertyWindow_DDSubComponent Is Nothing Then
                propertyWindow_DDSubComponent.Dispose()
                propertyWindow_DDSubComponent = Nothing
            End If
        End If
        MyBase.Dispose(disposing)
        Exit Sub
errorHandler: errorOut("DDBarcode_QRCode:Dispose", False, True, 0, Nothing)

    End Sub

    Friend WithEvents Barcode1 As MidaDex.Windows.Forms.QRCodeBarcode.QRCodeBarcode


    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Barcode1 = New MidaDex.Windows.Forms.QRCodeBarcode.QRCodeBarcode
        Me.SuspendLayout()
        '
        'componentID
        '
        Me.componentID = 1
        '
        'Barcode1
        '
        Me.Controls.Add(Barcode1)
        '
        'DDBarcode_QRCode
        '
        Me.Name = "DDBarcode_QRCode"
        Me.Size = New System.Drawing.Size(136, 120)
        Me.ToolTip1.SetToolTip(Me, "Barcode component")
        Me.ResumeLayout(False)

    End Sub

End Class
