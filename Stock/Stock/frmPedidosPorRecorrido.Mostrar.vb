Namespace Stock
Partial Public Class frmPedidosPorRecorrido

    ''' <summary>Mostrar counts the orders and notifications of the range again (events.txt: btnMostrar.Click), as frmPedidosPorDia's does.</summary>
    Private Sub btnMostrar_Click(sender As Object, e As EventArgs) Handles btnMostrar.Click
        ActualizarInformacion()
    End Sub

End Class
End Namespace
