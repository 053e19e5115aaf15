Namespace stock
Partial Public Class RangoProductosPorReferencia

    ''' <summary>Shows the products of the references and stock chosen (ArmarCondicion), in the order of ArmarOrden.</summary>
    Private Sub ExistenciaporReferencia()
        MostrarInforme(New infExistenciaPorReferencia, informe.infExistenciaPorReferencia(TextBox3.Text.Trim, TextBox4.Text.Trim, condiciones, condicionExistencia))
    End Sub

End Class
End Namespace
