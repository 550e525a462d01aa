Imports System.IO

''' <summary>Help lookups (HelpFile.Open through Browser.Open), the About box and the error window.</summary>
Public Class HelpAboutTests

    ''' <summary>Runs act with an xdg-open on PATH that writes down the address handed to it.</summary>
    Private Shared Function AddressOpenedBy(ByVal act As Action) As String
        ' Each call gets its own folder in the temp directory, named by a new GUID, so repeated or
        ' parallel runs never share the script or the file it writes.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "midadex-xdg-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim record As String = Path.Combine(dir, "opened.txt")
        Dim script As String = Path.Combine(dir, "xdg-open")
        ' The script writes its first argument to a .part file and then renames it with mv, so the
        ' record file appears only once it is complete and the loop below never reads half an
        ' address.
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$1"" > " & record & ".part && mv " & record & ".part " & record & vbLf)
        ' The chmod is awaited so that the script can already run by the time PATH points at it.
        Process.Start("chmod", "+x " & script).WaitForExit()
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        ' With its folder first on PATH, this xdg-open is found before any other xdg-open on the
        ' system.
        Environment.SetEnvironmentVariable("PATH", dir & ":" & oldPath)
        Try
            act()
            ' The loop checks up to 200 times, 50 ms apart (about 10 seconds), because the opener
            ' may still be running after act returns. If no file ever appears, ReadAllText throws
            ' and the test fails.
            For i As Integer = 1 To 200
                If File.Exists(record) Then Exit For
                Threading.Thread.Sleep(50)
            Next
            Return File.ReadAllText(record).Trim()
        Finally
            ' PATH is restored and the folder deleted even when act or the read throws.
            Environment.SetEnvironmentVariable("PATH", oldPath)
            Directory.Delete(dir, True)
        End Try
    End Function

    <Fact>
    Public Sub HelpOpensTheFileBesideTheProgramElseTheOnlineManual()
        Dim beside As String = Path.Combine(Application.StartupPath, "Barcode_Label_Software.chm")
        Dim copies As String = Path.Combine(Application.StartupPath, HelpFile.createHelpFilesDirectoryName)
        Try
            ' No help file and no helpfiles_bak to copy from: the online manual.
            Assert.Equal("http://help.labelvendor.example/user-manual.html", AddressOpenedBy(AddressOf HelpFile.Open))
            ' An empty file is enough here, since the test expects Open to hand over this file's
            ' path.
            File.WriteAllText(beside, "")
            Assert.Equal(beside, AddressOpenedBy(AddressOf HelpFile.Open))
        Finally
            File.Delete(beside)
            ' The copies folder is removed if it exists, so the next run starts again with no help
            ' file.
            If Directory.Exists(copies) Then Directory.Delete(copies, True)
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsProductVersionCopyrightAndDemoNotice()
        Using f As New frmAbout()
            f.Show()
            Assert.Equal("MidaDex", f.Controls.Find("lblProductName", True)(0).Text)
            Assert.EndsWith("(1.0.0.0)", f.Controls.Find("lblVersion", True)(0).Text)
            Assert.Equal("Copyright © MidaDex", f.Controls.Find("lblCopyright", True)(0).Text)
            Assert.True(f.Controls.Find("LinkLabel2", True)(0).Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ErrorDetailsKeepTheLowerButtonsInside()
        Using f As New frmErrorDisplay("", "description", "details", "", "", True, True)
            f.Show()
            ' After Details is clicked, each lower button must be visible, sit inside the client
            ' area and lie below txDetails; the failure message names the button and gives its
            ' bounds.
            DirectCast(f.Controls.Find("butDetails", True)(0), Button).PerformClick()
            Dim details As Control = f.Controls.Find("txDetails", True)(0)
            For Each name As String In {"butHide", "butOK2", "butSend2"}
                Dim b As Control = f.Controls.Find(name, True)(0)
                Assert.True(b.Visible)
                Assert.True(b.Bottom <= f.ClientSize.Height AndAlso b.Top >= details.Bottom, name & " " & b.Bounds.ToString())
            Next
        End Using
    End Sub
End Class
