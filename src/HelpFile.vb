''' <summary>
''' Provides a helper function to handle opening a help file to the right place
''' </summary>
''' <remarks></remarks>
Public Class HelpFile
    ''' <summary>
    ''' the location of the main help file to open
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared HelpFileLocation As String = IO.Path.Combine(Application.StartupPath, "Barcode_Label_Software.chm")
    Public Shared createHelpFilesDirectoryName As String = "MidaDex.com Help Files"

    ''' <summary>
    ''' Creates the copy folder if needed, then copies every entry of helpfiles_bak into it,
    ''' overwriting older copies.
    ''' </summary>
    Public Shared Sub makeHelpFilesFromBackup()
        If Not IO.Directory.Exists(IO.Path.Combine(Application.StartupPath, createHelpFilesDirectoryName)) Then
            IO.Directory.CreateDirectory(IO.Path.Combine(Application.StartupPath, createHelpFilesDirectoryName))
        End If

        ' A missing backup folder throws here, and Open catches that to fall back to the
        ' online manual.
        Dim allFiles() As String = IO.Directory.GetFileSystemEntries(IO.Path.Combine(Application.StartupPath, "helpfiles_bak"))
        For Each fil As String In allFiles
            IO.File.Copy(fil, IO.Path.Combine(Application.StartupPath, createHelpFilesDirectoryName, IO.Path.GetFileName(fil)), True)
        Next fil
    End Sub

    ''' <summary>
    ''' Open the help file, or throws an exception to the calling function
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub Open()
        'Check to see if help file exists
        Dim loc As String = HelpFileLocation

        ' The local fallbacks apply only while HelpFileLocation holds its default; any other
        ' path is opened without an existence check.
        If loc = IO.Path.Combine(Application.StartupPath, "Barcode_Label_Software.chm") Then
            If IO.File.Exists(IO.Path.Combine(Application.StartupPath, "Barcode_Label_Software.chm")) Then
                loc = IO.Path.Combine(Application.StartupPath, "Barcode_Label_Software.chm")
            ElseIf IO.File.Exists(IO.Path.Combine(Application.StartupPath, createHelpFilesDirectoryName, "Barcode_Label_Software.chm")) Then
                loc = IO.Path.Combine(Application.StartupPath, createHelpFilesDirectoryName, "Barcode_Label_Software.chm")
            Else
                Try
                    makeHelpFilesFromBackup()
                    ' Any failure while copying ends in the online manual instead.
                    loc = IO.Path.Combine(Application.StartupPath, createHelpFilesDirectoryName, "Barcode_Label_Software.chm")
                Catch ex As Exception
                    Browser.Open("http://help.labelvendor.example/user-manual.html", "for Online Help")
                    Exit Sub
                End Try
            End If
        End If

        'we have a file name to open, open it
        Try
            ' p is shared, so one help viewer is tracked for the whole process; Process.Start
            ' can return Nothing, and then the next call starts again.
            If p Is Nothing Then
                'there is no open process
                p = Process.Start(loc)
            ElseIf p.HasExited Then
                'There is an open process, but its not open
                p = Process.Start(loc)
            Else
                'The document is already open
                MsgBox("The help file is already open.")
            End If
        Catch exProcess As Exception
            'try another way of opening the file
            Try
                ' Second attempt through the system's browser (Process.Start runs no viewer for a
                ' document under Mono); nothing is thrown to the caller.
                Browser.Open(loc, "for Help")
            Catch ex As Exception
                MsgBox("There was a problem trying to open " & loc & " from the program directory. Either the application was not installed properly or Windows is not configured to open help files." & vbCrLf & ex.Message)
            End Try
        End Try
    End Sub
    Private Shared p As Process
End Class
