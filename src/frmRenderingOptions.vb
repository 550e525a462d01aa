''' <summary>
''' Lets the user pick one of three screen-rendering methods, holding the choice in
''' SelectedRenderingMethod until OK copies it to MidaDexApp.RenderingMethod_RegistryEvaluation.
''' Load reads the stored setting and checks the matching radio button, which raises the shared
''' CheckedChanged handler to fill the description and the pending choice. Cancel closes without
''' writing back.
''' </summary>
Public Class frmRenderingOptions
    Inherits frmRoundedDialog
    Public SelectedRenderingMethod As RenderingTypes
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' The choice is written back only here, not on each radio change, so Cancel discards it.
        MidaDexApp.RenderingMethod_RegistryEvaluation = SelectedRenderingMethod
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Reads whichever button is checked now, so any of the three events gives the same result; if
    ''' none is checked, neither the text nor SelectedRenderingMethod changes.
    ''' </summary>
    Private Sub updateTextBoxDescription()
        If rbStandard_GDIOnly.Checked = True Then
            Me.TextBoxDescription.Text = "The 'Standard' method for " & Me.ProductName & " screen rendering uses Windows GDI." & vbCrLf & "This is way standard method for Windows application to dislay graphics, however it relies 100% on the CPU." & vbCrLf & Me.CompanyName & " recommends this method of rendering only if " & Me.ProductName & "'s implementation of Managed DirectX is not compatible with your system"
            SelectedRenderingMethod = RenderingTypes.GDI
        ElseIf rbDirectX.Checked = True Then
            Me.TextBoxDescription.Text = "The 'DirectX' method for " & Me.ProductName & " screen rendering uses a hybrid of Windows GDI and DirectX." & vbCrLf & "This method uses the Graphic card to do some of the rendering and therefore uses less CPU." & vbCrLf & Me.CompanyName & " recommends this method of redering for Windows 2000 and Windows XP." & vbCrLf & "(If part of your screen does not refresh during a drag and drop or stretching operatioin, try using 'DirectX Vista')"
            SelectedRenderingMethod = RenderingTypes.GDIPlusDirectX
        ElseIf rbDirectX_Vista.Checked = True Then
            Me.TextBoxDescription.Text = "The 'DirectX Vista' method for " & Me.ProductName & " screen rendering is identical to DirectX but most rely a little more on non-DirectX drawing(GDI)." & vbCrLf & "This method is much faster and less process intensive compared with the 'Standard Method'; however is not as fast as the 'DirectX Method'." & vbCrLf & Me.CompanyName & " recommends this method of redering on Windows Vista machines and any other system where the screen does non refresh properly during a drag and drop or stretching operation."
            SelectedRenderingMethod = RenderingTypes.GDIPlusDirectX_Vista
        End If
    End Sub
    ''' <summary>
    ''' One handler serves all three buttons, since a switch raises CheckedChanged on both the
    ''' cleared and the newly checked button.
    ''' </summary>
    Private Sub rbStandard_GDIOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbStandard_GDIOnly.CheckedChanged, rbDirectX_Vista.CheckedChanged, rbDirectX.CheckedChanged
        updateTextBoxDescription()
    End Sub
    Private Sub frmRenderingOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If the stored value matches none of the three cases below, no button is checked and OK
        ' writes this same value back unchanged.
        SelectedRenderingMethod = MidaDexApp.RenderingMethod_RegistryEvaluation
        ' Setting Checked raises CheckedChanged, which fills the description; no direct call to
        ' updateTextBoxDescription is made here.
        Select Case SelectedRenderingMethod : Case RenderingTypes.GDI : rbStandard_GDIOnly.Checked = True : Case RenderingTypes.GDIPlusDirectX : rbDirectX.Checked = True : Case RenderingTypes.GDIPlusDirectX_Vista : rbDirectX_Vista.Checked = True : End Select
    End Sub
End Class
