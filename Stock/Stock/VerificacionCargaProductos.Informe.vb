Namespace stock
Partial Public Class VerificacionCargaProductos

    ''' <summary>Shows the products entered in the dates typed (condiciones, built by ArmarCondicion).</summary>
    Private Sub infRangoDiarioCaja()
        MostrarInforme(New infVerificacionCargaProductos, SentInformes.infVerificacionCargaProductos(condiciones, TextBox1.Text, TextBox3.Text))
    End Sub

End Class
End Namespace
