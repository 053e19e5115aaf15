Namespace stock
Partial Public Class RangoMovimientoRecepcion

    ''' <summary>Shows the lines of the receptions of the ranges (condiciones) in the order that ArmarOrden builds.</summary>
    Private Sub InformeMovimientoRecepcion()
        MostrarInforme(New infControlCargaRecepcion, informe.infControlCargaRecepcion(Label18.Text, Label30.Text, TextBox15.Text, TextBox16.Text, condiciones, orden))
    End Sub

End Class
End Namespace
