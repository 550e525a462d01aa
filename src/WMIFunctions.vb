''' <summary>
''' Reports whether the Windows print spooler service is running by querying WMI's Win32_Service
''' class through late-bound COM calls, and stores the answer in two shared fields so later calls
''' skip the slow query. Once the cached flag is set, every later call returns the stored value for
''' the rest of the run, including a False recorded after a failed query, because any exception is
''' treated as not running.
''' </summary>
Public Class WMIFunctions

    'cache isSpoolerRunning because it takes several seconds to query
    Private Shared bisSpoolerRunning As Boolean = False
    Private Shared bisSpoolerRunning_cached As Boolean = False

    Shared Function isSpoolerRuning() As Boolean
        If bisSpoolerRunning_cached = True Then
            Return bisSpoolerRunning
        End If

        Try
            Dim objWMIService As Object
            Dim objItems As Object
            Dim objItem As Object
            objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\.\root\cimv2")
            objItems = objWMIService.ExecQuery("Select * from Win32_Service where  Name = 'Spooler'")
            For Each objItem In objItems
                If objItem.State = "Running" Then
                    bisSpoolerRunning = True
                    bisSpoolerRunning_cached = True
                    Return True
                End If
            Next

            bisSpoolerRunning = False
            bisSpoolerRunning_cached = True
            Return False
        Catch ex As Exception
            bisSpoolerRunning = False
            bisSpoolerRunning_cached = True
            Return False
        End Try
    End Function
End Class
