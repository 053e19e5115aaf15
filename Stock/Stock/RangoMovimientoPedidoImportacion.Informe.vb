Namespace stock
Partial Public Class RangoMovimientoPedidoImportacion

    ''' <summary>
    ''' Shows the lines of the orders of the ranges (condiciones, built by ArmarCondicion, in the order
    ''' of ArmarOrden) in the report currency, as its copy RangoMovimientoOrdenCompra does.
    ''' </summary>
    Private Sub ControlOrdenCompras()
        MostrarInforme(New Reportes.infMovimientoOrdenCompra, informe.InfMovimientoOrdenCompra(TextBox13.Tag, Label9.Text, TxtMoneda1.Text, canDecimales, TextBox15.Text, TextBox16.Text, condiciones, orden))
    End Sub

End Class
End Namespace
