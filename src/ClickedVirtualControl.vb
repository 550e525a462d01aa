''' <summary>The component, and which of its handles, that the mouse is over on the canvas.</summary>
Public Class ClickedVirtualControl
    Public Enum HandleTypes
        None
        TopLeftHandle
        TopHandle
        TopRightHandle
        RightHandle
        BottomRightHandle
        BottomHandle
        BottomLeftHandle
        LeftHandle
        originPointLineHandle
        endPointLineHandle
    End Enum

    Public ClickControl As DDComponent
    Public ClickHandle As HandleTypes

    Public Sub New(ByVal control As DDComponent, ByVal handle As HandleTypes)
        ClickControl = control
        ClickHandle = handle
    End Sub
End Class
