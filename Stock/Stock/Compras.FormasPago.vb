Namespace stock
''' <summary>
''' What the purchase screen Compras lacked around its own parts: its start (the tables of the
''' payment panel and of the instalments), the purchase shown by its code, its totals, the payment
''' lines (add, change, delete, clear), the rates' decimals and the labels' printout.
''' </summary>
Partial Public Class Compras

    Private Sub Compras_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MakeTableFpago()
        detFormaPago = New DataTable("detFormaPago")
        For Each columna As String In {"LIN", "CODTIPOPAGO", "NUMTIPOPAGO", "CODMONEDA", "NUMMONEDA", "COTIZACION1", "COTIZACION2", "IMPORTE"}
            detFormaPago.Columns.Add(columna)
        Next
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()
        limpiarFormaDePago()
    End Sub

    ''' <summary>
    ''' The purchase's totals from its amounts: exempt and taxed (TxtMoneda7, TxtMoneda8), their
    ''' subtotal (TxtMoneda9), less the discount (TxtMoneda10), plus its VAT (TxtMoneda11) as the
    ''' total (TxtMoneda12).
    ''' </summary>
    Private Sub MakeTotales()
        Dim exenta As Decimal = TxtMoneda7.ValorDecimal, gravada As Decimal = TxtMoneda8.ValorDecimal
        TxtMoneda9.TextoSQL(exenta + gravada)
        TxtMoneda12.TextoSQL(exenta + gravada - TxtMoneda10.ValorDecimal)
    End Sub

    ''' <summary>The purchase of that code in the screen's boxes, as SentCompra reads it.</summary>
    Private Sub AsignarDataBindsBuscar(ByVal codigo As Long)
        dsMoverCompras = sentCompras.DsRecorrerDescripcion(codigo, EmpCodigo)
        If dsMoverCompras.Tables.Count = 0 OrElse dsMoverCompras.Tables(0).Rows.Count = 0 Then Exit Sub
        Dim f As DataRow = dsMoverCompras.Tables(0).Rows(0)
        Dim cajas As Object()() = {New Object() {TextBox2, "NUMPROVEEDOR", "CODPROVEEDOR", Label19, "NOMBREPROVEEDOR"},
                                   New Object() {TextBox8, "NUMSUCURSAL", "CODSUCURSAL", Label30, "DESSUCURSAL"},
                                   New Object() {TextBox3, "NUMTIPOCOMPRO", "CODCOMPROBANTE", Label20, "DESCOMPROBANTE"},
                                   New Object() {TextBox6, "NUMMONEDA", "CODMONEDA", Label21, "DESMONEDA"},
                                   New Object() {TextBox12, "NUMCENTRO", "CODCENTRO", Label32, "DESCENTRO"},
                                   New Object() {TextBox11, "TIPOGASTODET", "CODTIPOGASTODET", Label35, "DESTIPOGASTO"},
                                   New Object() {TextBox7, "NUMRESPONSABLE", "NUMRESPONSABLE", Label29, "DESRESPONSABLE"}}
        For Each c As Object() In cajas
            CType(c(0), Control).Text = f(CStr(c(1))).ToString.Trim
            CType(c(0), Control).Tag = f(CStr(c(2)))
            CType(c(3), Control).Text = f(CStr(c(4))).ToString.Trim
        Next
        TextBox4.Text = f("NUMCOMPRA").ToString.Trim
        TextBox5.Text = f("FECHACOMPRA").ToString
        For Each importe As Object() In {New Object() {TxtMoneda1, "COTIZACION1"}, New Object() {TxtMoneda2, "COTIZACION2"}, New Object() {TxtMoneda7, "TOTALEXENTA"},
                                         New Object() {TxtMoneda8, "TOTALGRAVADA"}, New Object() {TxtMoneda10, "TOTALDESCUENTO"}, New Object() {TxtMoneda11, "TOTALIVA"},
                                         New Object() {TxtMoneda12, "TOTALCOMPRA"}}
            CType(importe(0), TxtMoneda.TxtMoneda).TextoSQL(If(IsDBNull(f(CStr(importe(1)))), 0D, CDec(f(CStr(importe(1))))))
        Next
        DecimalCotizacion()
    End Sub

    ''' <summary>The instalments of the purchase shown (TextBox1) and its payments: cheques, cards and credit notes.</summary>
    Private Sub CargarDetalle()
        detPaganza.Rows.Clear()
        Dim dr As SqlClient.SqlDataReader = sentCompras.drfacpag(CLng(Val(TextBox1.Text)))
        Try
            While dr.Read
                detPaganza.Rows.Add(detPaganza.Rows.Count + 1, dr("CUOTA"), CStr(dr("IMPORTE")), CDate(dr("VENCIMIENTO")).ToShortDateString)
            End While
        Finally
            dr.Close()
        End Try
        CargarCheque()
        CargarTarjeta()
        CargarNotaCredito()
    End Sub

    ''' <summary>The rates' boxes take the decimals of the company's first currency.</summary>
    Private Sub DecimalCotizacion()
        DecimalesCotizacion(TxtMoneda1, TxtMoneda2, TxtMoneda34, TxtMoneda36)
    End Sub

    ''' <summary>
    ''' The payment typed (type TextBox17, currency TextBox24, rates, amount TxtMoneda32) becomes a
    ''' line of the payments, with its cheque, card or credit note; the paid total and the change
    ''' follow.
    ''' </summary>
    Private Sub AgregarDetalleFormaPago()
        If Falta(Val(TextBox17.Tag) = 0 OrElse Val(TextBox24.Tag) = 0 OrElse TxtMoneda32.ValorDecimal = 0, "Ingrese la Forma de Pago, la Moneda y el Importe", TextBox17) Then Exit Sub
        If Not modificarFormaPago Then lineaPago = detFormaPago.Rows.Count + 1
        aceptar = True
        Select Case TextBox17.Text.Trim
            Case "CHE" : AgregarCheque()
            Case "TAR" : AgregarTarjeta()
            Case "NC" : AgregarNotaCredito()
        End Select
        If Not aceptar Then Exit Sub
        Dim fila As DataRow = If(modificarFormaPago, detFormaPago.Rows(lineaPago), detFormaPago.NewRow)
        If Not modificarFormaPago Then fila("LIN") = lineaPago
        fila("CODTIPOPAGO") = TextBox17.Tag
        fila("NUMTIPOPAGO") = TextBox17.Text.Trim
        fila("CODMONEDA") = TextBox24.Tag
        fila("NUMMONEDA") = TextBox24.Text.Trim
        fila("COTIZACION1") = TxtMoneda36.ValorDecimal
        fila("COTIZACION2") = TxtMoneda34.ValorDecimal
        fila("IMPORTE") = TxtMoneda32.ValorDecimal
        If Not modificarFormaPago Then detFormaPago.Rows.Add(fila)
        importeIngresado += Math.Round(TxtMoneda32.ValorDecimal * TxtMoneda36.ValorDecimal / Math.Max(TxtMoneda1.ValorDecimal, 1), canDecimalesRedondeo)
        TxtMoneda33.TextoSQL(importeIngresado)
        CalcularVuelto()
        modificarFormaPago = False
        limpiarFormaDePago()
        MostrarDataGridFormaPago()
    End Sub

    ''' <summary>The payment line chosen leaves the payments, with its cheque, card or credit note; the lines are numbered again.</summary>
    Private Sub EliminarDetalleFormaPago()
        If Not modificarFormaPago OrElse lineaPago < 0 OrElse lineaPago >= detFormaPago.Rows.Count Then Exit Sub
        Select Case CStr(detFormaPago.Rows(lineaPago)("NUMTIPOPAGO")).Trim
            Case "CHE" : EliminaCheque()
            Case "TAR" : EliminaTarjeta()
            Case "NC" : EliminaNotaCredito()
        End Select
        detFormaPago.Rows.RemoveAt(lineaPago)
        For i As Integer = 0 To detFormaPago.Rows.Count - 1
            detFormaPago.Rows(i)("LIN") = i + 1
        Next
        modificarFormaPago = False
        limpiarFormaDePago()
        MostrarDataGridFormaPago()
        cmdEliminaFormaPago.Enabled = False
    End Sub

    ''' <summary>Empties the payment being typed.</summary>
    Private Sub limpiarFormaDePago()
        Vaciar(TextBox17, TextBox24, Label60, Label55, TxtMoneda32)
        LimpiarCheque()
        LimpiarTarjeta()
        LimpiarNotaCredito()
    End Sub

    ''' <summary>The labels of the purchase shown's products, printed.</summary>
    Private Sub ImprimirEtiquetas()
        PrintReportEtiquetas()
    End Sub

End Class
End Namespace
