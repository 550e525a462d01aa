''' <summary>One layer of the canvas: a component and the layer in front of it.</summary>
Public Class LayeredDDComponent
    Public component As DDComponent
    Public nextComponentForward As LayeredDDComponent

    Public Sub New(ByVal c As DDComponent)
        component = c
    End Sub
End Class
