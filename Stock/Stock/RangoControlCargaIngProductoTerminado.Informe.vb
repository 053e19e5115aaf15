Namespace stock
Partial Public Class RangoControlCargaIngProductoTerminado

    ''' <summary>Shows the lines of the entries of finished products of the ranges (condiciones, built by ArmarCondicion).</summary>
    Private Sub ControlCargaIngProdTerminado()
        MostrarInforme(New infControlCargaProduccion, informe.infControlCargaIngProdTerminado(Label18.Text, Label30.Text, TextBox15.Text, TextBox16.Text, condiciones, orden))
    End Sub

End Class
End Namespace
