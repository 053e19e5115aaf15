Namespace stock
Partial Public Class RangoEntregaMercaDup

    ''' <summary>Shows the products of the sales of the ranges and of the kind of sale (condiciones, tipoventa) with what was delivered of them and what is left.</summary>
    Private Sub VerInforme()
        MostrarInforme(New Reportes.REMISIONENTREGADEMERCADERIAS, informe.infEntregaMercaderia(Label2.Text, Label9.Text, TextBox2.Text, TextBox13.Text, condiciones, tipoventa))
    End Sub

End Class
End Namespace
