Namespace stock
Partial Public Class RangoMovimientoVentas

    ''' <summary>
    ''' Shows the sales of the dates and the returns of the branches (ArmarCondicion, whose branch SU
    ''' is the listing's S) in the currency and rate typed, as its copy MovimientoVentasHechauka.
    ''' </summary>
    Private Sub InformeMovimientoVentas()
        MostrarInforme(New Reportes.infMovimientoVentados, informe.InfMovimientoVentasHechauka(TextBox1.Tag, Label23.Text, TxtMoneda1.Text, canDecimales, TextBox2.Text, TextBox13.Text,
                                                                                        condiciones.Replace("SU.", "S."), "", condicionDevolucion.Replace("SU.", "S.")))
    End Sub

End Class
End Namespace
