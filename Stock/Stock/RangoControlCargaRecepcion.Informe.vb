Namespace stock
Partial Public Class RangoControlCargaRecepcion

    ''' <summary>Shows the lines of the receptions of the ranges (condiciones, built by ArmarCondicion).</summary>
    Private Sub ControlCargaRecepcion()
        MostrarInforme(New infControlCargaRecepcion, informe.infControlCargaRecepcion(Label18.Text, Label30.Text, TextBox15.Text, TextBox16.Text, condiciones, ""))
    End Sub

End Class
End Namespace
