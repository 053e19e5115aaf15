Namespace stock
Partial Public Class RangoEntregaMerca

    ''' <summary>Shows the products of the sales of the ranges (condiciones) with what was delivered of them and what is left.</summary>
    Private Sub VerInforme()
        MostrarInforme(New Reportes.REMISIONENTREGADEMERCADERIAS, informe.infEntregaMercaderia(Label2.Text, Label9.Text, TextBox2.Text, TextBox13.Text, condiciones, ""))
    End Sub

End Class
End Namespace
