Namespace stock
Partial Public Class RangoCompraCostoProducto

    ''' <summary>Shows the cost at which each product was bought in the dates and branches of the ranges (ArmarCondicion).</summary>
    Private Sub infRangoCompraCostoProducto()
        MostrarInforme(New infRangoCompraCostoProducto, informe.infRangoCompraCostoProducto(Label8.Text, Label9.Text, TextBox1.Text.Trim, TextBox2.Text.Trim, condiciones))
    End Sub

End Class
End Namespace
