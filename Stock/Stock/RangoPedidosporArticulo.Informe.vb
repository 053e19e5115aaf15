Namespace stock
Partial Public Class RangoPedidosporArticulo

    ''' <summary>The products of the orders of the ranges (condiciones), as Movimiento de Productos de Presupuestos shows them.</summary>
    Private Sub Informe()
        MostrarInforme(New Reportes.infPresupuestonuevo, Principal.informe.InfMovimientoPresupuesto(TextBox2.Text, TextBox13.Text, condiciones))
    End Sub

End Class
End Namespace
