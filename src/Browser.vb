''' <summary>Opens an address in the system's browser.</summary>
Public Class Browser
    Public Shared Sub Open(ByVal url As String, ByVal purposeText As String)
        Try
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                ' On Unix the address goes to xdg-open, wrapped in double quotes so that it stays
                ' one argument.
                Process.Start("xdg-open", """" & url & """")
            Else
                Process.Start(url)
            End If
        Catch ex As Exception
            ' If launching fails, the user is asked to open the address by hand. purposeText
            ' completes that sentence.
            MsgBox("Please open " & url & " in your browser " & purposeText & ".", MsgBoxStyle.Information, VersionInfo.name)
        End Try
    End Sub
End Class
