' Stand-in for WMI (Windows Management Instrumentation), which Mono's Visual Basic runtime does not
' have: GetObject("winmgmts:...") fails there. This project-level GetObject is what the unqualified
' call in WMIFunctions resolves to. Its WMI service answers the one query the program makes, about
' the Win32_Service named Spooler, from this machine's print spooler: the CUPS scheduler, asked with
' `lpstat -r`. Every other moniker goes to the Visual Basic runtime's GetObject.
Imports System.Text.RegularExpressions

Public Module WmiStandIn
    Public Function GetObject(ByVal PathName As String) As Object
        If PathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) Then Return New WmiService()
        Return Interaction.GetObject(PathName)
    End Function

    Public Class WmiService
        ''' <summary>Answers "Select * from Win32_Service where Name = 'x'"; x = Spooler is the CUPS scheduler.</summary>
        Public Function ExecQuery(ByVal query As String) As Collection
            Dim services As New Collection()
            Dim m As Match = Regex.Match(query, "from\s+Win32_Service\s+where\s+Name\s*=\s*'([^']*)'", RegexOptions.IgnoreCase)
            If m.Success AndAlso m.Groups(1).Value.Equals("Spooler", StringComparison.OrdinalIgnoreCase) Then
                services.Add(New Win32Service("Spooler", If(IsCupsSchedulerRunning(), "Running", "Stopped")))
            End If
            Return services
        End Function
    End Class

    Public Class Win32Service
        Public ReadOnly Name As String
        Public ReadOnly State As String
        Public Sub New(ByVal serviceName As String, ByVal serviceState As String)
            Name = serviceName
            State = serviceState
        End Sub
    End Class

    Private Function IsCupsSchedulerRunning() As Boolean
        Try
            Dim info As New ProcessStartInfo("lpstat", "-r")
            info.UseShellExecute = False
            info.RedirectStandardOutput = True
            info.RedirectStandardError = True
            Using p As Process = Process.Start(info)
                Dim answer As String = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                Return answer.Contains("scheduler is running")
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
