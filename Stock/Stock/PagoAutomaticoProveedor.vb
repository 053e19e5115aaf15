Namespace Stock
''' <summary>
''' The payment to a supplier applied by itself (TIPPAGO 1, TextBox12): the payment of Paganzas,
''' whose cargaFacturasAplicadas takes the open instalments of the purchase in TextBox1.Tag, or, with
''' no purchase, the supplier's open instalments in the payment's currency, the oldest due first, and
''' applies the payment's amount (TxtMoneda1) to them until it is used up.
''' </summary>
Public Class PagoAutomaticoProveedor
    Inherits Paganzas

    Public Sub cargaFacturasAplicadas()
        detFactura.Rows.Clear()
        Dim pagos As New SentPaganzas.Paganzas
        Dim resto As Decimal = CDec(Val(TxtMoneda1.TxtMonedaBase))
        Dim cotizacionPago As Decimal = CDec(Val(TxtMoneda25.TxtMonedaBase))
        Dim decimales As Integer = CInt(funcion.Validar_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(Val(TextBox6.Tag)), EmpCodigo))
        Dim dr As SqlClient.SqlDataReader = If(Val(TextBox1.Tag) > 0, pagos.Debitos_ProveedorFactura(CLng(TextBox1.Tag), EmpCodigo),
                                               pagos.Debitos_Proveedor(CLng(TextBox3.Tag), EmpCodigo, CLng(TextBox6.Tag)))
        Try
            While dr.Read And resto > 0
                Dim cotizacion As Decimal = CDec(dr("COTIZACION1"))
                If cotizacionPago = 0 Then cotizacionPago = cotizacion
                ' The instalment's balance in the payment's currency, and the part of the payment it takes.
                Dim aplicado As Decimal = Math.Min(Math.Round(CDec(dr("SALDOCUOTA")) * cotizacion / cotizacionPago, decimales), resto)
                resto -= aplicado
                detFactura.Rows.Add(dr("CODCOMPRA"), 0, dr("NUMEROCUOTA"), dr("CODMONEDA"), cotizacion, cotizacionPago, decimales, aplicado, dr("SALDOMONEDAPRINCIPAL"), aplicado)
            End While
        Finally
            dr.Close()
        End Try
        Saldo()
    End Sub

End Class
End Namespace
