Namespace Stock
''' <summary>
''' What the sale to another branch calls and its files do not hold for the purchase it is made from:
''' a line of that purchase written, and the VAT of its lines.
''' </summary>
Partial Public Class VentasSucursal

    ''' <summary>
    ''' A line of the purchase (CargarDetalleCompra) written as MakeDataSet writes the line on screen, its
    ''' cost the purchase's unit cost.
    ''' </summary>
    Private Sub MakeDataSetCompra(ByVal lineaPedido As Integer, ByVal costoUnitario As Decimal)
        TxtMoneda18.TextoSQL(costoUnitario)
        MakeDataSet(lineaPedido)
    End Sub

    ''' <summary>
    ''' Each line's VAT from its taxed amount, as MakeTotales takes it by rate: without the VAT first
    ''' where the prices hold it (TextBox11 1), rounded to the sale's decimals; none on an exempt line.
    ''' </summary>
    Private Sub Calculo_Iva()
        For Each linea As DataRow In detVentas.Rows
            Dim gravada As Decimal = CDec(linea("Gravada"))
            Dim porIva As Decimal = CDec(linea("PorIva"))
            If TextBox11.Text = 1 Then gravada = gravada / ((100 + porIva) / 100)
            linea("Iva") = Math.Round(gravada * porIva / 100, canDecimales)
        Next
    End Sub

End Class
End Namespace
