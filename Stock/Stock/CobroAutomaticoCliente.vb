Namespace Stock
''' <summary>
''' The customer's receipt applied by itself (TIPCOBRO 1, TextBox12): the receipt of CobroCliente,
''' whose cargaFacturasAplicadas takes the open instalments of the sale in TextBox1.Tag, or, with no
''' sale, the customer's open instalments in the receipt's currency, the oldest due first, and applies
''' the receipt's amount (TxtMoneda1) to them until it is used up.
''' </summary>
Public Class CobroAutomaticoCliente
    Inherits CobroCliente

    Private Cobranzas As New ZalroRex.Cobranzas

    Public Sub New()
        MyBase.New()
        Me.Text = "Cobro Automático de Clientes"
    End Sub

    Public Sub cargaFacturasAplicadas()
        detFactura.Rows.Clear()
        Dim resto As Decimal = CDec(Val(TxtMoneda1.TxtMonedaBase))
        Dim cotizacionRecibo As Decimal = CDec(Val(TxtMoneda25.TxtMonedaBase))
        Dim decimales As Integer = CInt(funcion.Validar_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(Val(TextBox6.Tag)), EmpCodigo))
        Dim dr As SqlClient.SqlDataReader
        If Val(TextBox1.Tag) > 0 Then
            dr = Cobranzas.Debitos_ClienteFactura(CLng(TextBox1.Tag), EmpCodigo)
        Else
            dr = Cobranzas.Debitos_Cliente(CLng(TextBox3.Tag), EmpCodigo, CLng(TextBox6.Tag))
        End If
        Try
            While dr.Read And resto > 0
                Dim cotizacion As Decimal = CDec(dr("COTIZACION1"))
                If cotizacionRecibo = 0 Then cotizacionRecibo = cotizacion
                ' The instalment's balance in the receipt's currency, and the part of the receipt it takes.
                Dim saldo As Decimal = Math.Round(CDec(dr("SALDOCUOTA")) * cotizacion / cotizacionRecibo, decimales)
                Dim aplicado As Decimal = Math.Min(saldo, resto)
                resto -= aplicado
                detFactura.Rows.Add(If(dr("DEBITO") = "D", dr("CODVENTA"), 0), If(dr("DEBITO") = "P", dr("CODVENTA"), 0), dr("CODNUMEROCUOTA"), dr("CODMONEDA"), cotizacion,
                                    cotizacionRecibo, decimales, dr("SALDOCUOTA"), dr("SALDOMONEDAPRINCIPAL"), aplicado)
            End While
        Finally
            dr.Close()
        End Try
        Saldo()
    End Sub

End Class
End Namespace
