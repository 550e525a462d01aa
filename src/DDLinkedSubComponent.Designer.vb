Partial Class DDLinkedSubComponent

    Private Sub InitializeComponent()
        Me.componentID = 1
        Me.Name = "DDLinkedSubComponent"
    End Sub
End Class
