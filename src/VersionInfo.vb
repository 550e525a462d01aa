''' <summary>
''' Holds the product name as a shared read-only string.
''' </summary>
Public Class VersionInfo
    Public Shared ReadOnly name As String = "MidaDex"
End Class
