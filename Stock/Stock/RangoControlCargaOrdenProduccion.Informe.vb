Namespace stock
Partial Public Class RangoControlCargaOrdenProduccion

    ''' <summary>Shows the lines of the production orders of the ranges (condiciones, built by ArmarCondicion).</summary>
    Private Sub ControlCargaOrdenProduccion()
        MostrarInforme(New infControlCargaProduccion, informe.infControlCargaOrdenProduccion(Label18.Text, Label30.Text, TextBox15.Text, TextBox16.Text, condiciones, orden))
    End Sub

End Class
End Namespace
