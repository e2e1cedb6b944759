''' <summary>
''' A form that can also be dragged by its body, not only by its title bar.
''' </summary>
Public Class MovableForm
    Inherits Form

    Private dragStart As Point

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button = MouseButtons.Left Then dragStart = e.Location
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If e.Button = MouseButtons.Left Then Me.Location = New Point(Me.Left + e.X - dragStart.X, Me.Top + e.Y - dragStart.Y)
    End Sub

End Class
