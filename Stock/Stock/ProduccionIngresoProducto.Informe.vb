Namespace Stock
Partial Public Class ProduccionIngresoProducto

    ''' <summary>The entry as the screen holds it, in the viewer, as the direct printing prints it.</summary>
    Private Sub VerConsulta()
        MostrarInforme(New impIngresoProductos, informe.infConsultaPT("", EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox3.Text, Textbox4.Text, TextBox6.Tag,
                                                                      Label21.Text, 2, detProduccion, TextBox2.Text, Label19.Text, Fecha2.Text, Label20.Text, "", TextBox6.Text,
                                                                      TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase))
    End Sub

End Class
End Namespace
