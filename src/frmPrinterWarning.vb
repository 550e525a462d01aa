''' <summary>
''' Modal warning dialog: its two buttons set DialogResult before closing so the caller sees the
''' choice, a link opens a help article, and a caption label toggles the opt-out checkbox.
''' </summary>
Public Class frmPrinterWarning

    Private Sub lblWarningMessage_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblWarningMessage.LinkClicked
        MidaDex.Browser.Open("http://www.vendor.example/kb/nicelabel-printer-driver.html", "Knowledge Base Article about NiceDrivers")

    End Sub

    Private Sub butContinue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butContinue.Click
        ' Setting DialogResult before Close lets a ShowDialog caller read OK as the choice to
        ' continue.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub butCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub lblDisableWarning_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDisableWarning.Click
        ' The separate caption label acts as the checkbox's text, flipping its state when clicked.
        ckDisableWarning.Checked = Not ckDisableWarning.Checked
    End Sub

    Private Sub frmPrinterWarning_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        ' Re-aligns the caption beside the checkbox after the user finishes resizing.
        MidaDexApp.alignLabelRightOfControl(lblDisableWarning, ckDisableWarning)

    End Sub
End Class
