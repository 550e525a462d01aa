''' <summary>
''' Handles two link clicks on the about window by passing Browser.Open a web address and a short
''' phrase describing the purpose, one for licensing options and one for the free license agreement.
''' </summary>
Public Class frmAboutFree

    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        Browser.Open("http://www.midadex.com/labelsoftware/#Licensing", "for viewing the licensing options")
    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        Browser.Open("http://www.midadex.com/software-license.html#FreeLicense", "for viewing the free license agreement")
    End Sub
End Class
