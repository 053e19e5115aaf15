Namespace Stock
''' <summary>
''' What the suppliers' debit screen calls and its files do not hold: the tables of its payment's
''' cheques, cards and credit notes in the columns that the payment dialog (ComprasFormaPago) and
''' SentFacturaAPagar.FacturaAPagar.insertar3 read, the stored payment of a voucher, and the check
''' that the payment adds up to the voucher's total.
''' </summary>
Partial Public Class DebitosProveedores

    Private Sub MakeTableCheque()
        dtCheque = ComprasFormaPago.Detalle("dtCheque", "CodBanco", "Banco", "Cuenta", "Numero", "Beneficiario", "Vencimiento", "CodDebito")
    End Sub

    Private Sub MakeTableTarjeta()
        dtTarjeta = ComprasFormaPago.Detalle("dtTarjeta", "CodTarjeta", "TipoTarjeta", "Numero")
    End Sub

    Private Sub MakeTableNotaCredito()
        dtNotaCredito = ComprasFormaPago.Detalle("dtNotaCredito", "Numero")
    End Sub

    ''' <summary>The payment of the voucher on screen (TextBox8, its purchase code), as the purchases keep it.</summary>
    Private Sub CargarFormaDePago()
        Dim compras As New SentCompras.Compras
        Dim codigo As Long = CLng(Val(TextBox8.Text))
        detFormaPago = compras.DsRecorrerFormasPago(codigo)
        dtCheque = compras.DsRecorrerCheque(codigo)
        dtTarjeta = compras.DsRecorrerTarjeta(codigo)
        dtNotaCredito = compras.DsRecorrerNotaCredito(codigo)
    End Sub

    ''' <summary>
    ''' Whether the payment lines add up to the voucher's total (TxtMoneda7): a line in another
    ''' currency than the voucher's (TextBox4) counts at its rates, rounded to the voucher's decimals.
    ''' No line at all passes.
    ''' </summary>
    Private Function TotalFormaCobro() As Boolean
        Dim total As Decimal = 0
        For Each pago As DataRow In detFormaPago.Rows
            Dim importe As Decimal = CDec(pago("IMPORTE"))
            If CStr(pago("NUMMONEDA")).Trim <> TextBox4.Text.Trim Then importe = Math.Round(importe * CDec(pago("COTIZACION1")) / CDec(pago("COTIZACION2")), candecimales)
            total += importe
        Next
        Return total = 0 OrElse total = CDec(TxtMoneda7.Text)
    End Function

End Class
End Namespace
