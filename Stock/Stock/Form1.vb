' Form1 handles dgDetalle's Navigate event with a handler that takes no action.
Namespace Stock
Public Class Form1

    Private Sub dgDetalle_Navigate(sender As Object, ne As NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub
End Class
End Namespace
