Imports System.IO
''' <summary>
''' Use help file in support folder, or use the online user manual
''' </summary>
''' <remarks></remarks>
Public Class myHelpProvider
    Inherits HelpProvider

    Public Sub New()
        ' The choice is made once at construction and looks only at HelpFileLocation, not the
        ' copied folder.
        If File.Exists(HelpFile.HelpFileLocation) Then
            HelpNamespace = HelpFile.HelpFileLocation
        Else
            HelpNamespace = "http://help.labelvendor.example/user-manual.html"
        End If
    End Sub
End Class
