''' <summary>
''' Plain holders: exactSize keeps a Single width and height, and exactPoint a Single x and y, each
''' filled by its constructor.
''' </summary>
Public Class exactSize
    Public width As Single
    Public height As Single

    Public Sub New(ByVal w As Single, ByVal h As Single)
        width = w
        height = h
    End Sub
End Class

Public Class exactPoint
    Public x As Single
    Public y As Single

    Public Sub New(ByVal x1 As Single, ByVal y1 As Single)
        x = x1
        y = y1
    End Sub
End Class
