Namespace stock
Partial Public Class VentasPorLocalCodigoMadre

    ''' <summary>Shows the sales of the ranges (condiciones, built by ArmarCondicion) by branch and mother code.</summary>
    Private Sub StockPorLocal()
        MostrarInforme(New infVentasPorLocal, SentInformes.infVentasPorLocal(condiciones, True, Label6.Text, Label7.Text, Label10.Text, Label11.Text, TextBox15.Text, TextBox5.Text))
    End Sub

End Class
End Namespace
