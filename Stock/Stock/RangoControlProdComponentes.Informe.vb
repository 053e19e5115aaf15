Namespace stock
Partial Public Class RangoControlProdComponentes

    ''' <summary>Shows the products of the codes of the range (condiciones) with their components, in detail or summed (Detalle).</summary>
    Private Sub InformeControlProdComponentes()
        MostrarInforme(New infControlProdComponentes, informe.infControlProdComponentes(TextBox1.Text.Trim, TextBox2.Text.Trim, condiciones, Detalle))
    End Sub

End Class
End Namespace
