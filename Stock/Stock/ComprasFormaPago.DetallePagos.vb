Namespace Stock
''' <summary>
''' What the purchases' payment dialog lacked around its own parts: the detail of its payments
''' (cheques, cards, credit notes, withholdings) in the columns that the purchase screens make and
''' save, loaded from the tables that the caller hands in, cleared and deleted with their payment
''' line; the payment's currency, rate and decimals; the change; its grids; and the handlers of
''' its buttons, grid and tabs.
''' </summary>
Partial Public Class ComprasFormaPago

    ''' <summary>1 while the caller changes a saved purchase (its Grabar Mod.), 0 for a new one.</summary>
    Public grabar As Integer
    ''' <summary>The stamp of the withholding accepted, which the purchase saves with it.</summary>
    Public timbradoRetencion As String = ""

    Private Sub MakeTableCheque()
        dtCheque = Detalle("dtCheque", "CodBanco", "Banco", "Cuenta", "Numero", "Beneficiario", "Vencimiento", "CodDebito")
    End Sub

    Private Sub MakeTableTarjeta()
        dtTarjeta = Detalle("dtTarjeta", "CodTarjeta", "TipoTarjeta", "Numero")
    End Sub

    Private Sub MakeTableNotaCredito()
        dtNotaCredito = Detalle("dtNotaCredito", "Numero")
    End Sub

    Private Sub MakeTableRetencion()
        dtRetencion = Detalle("dtRetencion", "CODCOMPROBANTERET", "NUMCOMPROBANTERET", "DESCOMPROBANTERET", "CODIGORET", "NUMERORET", "FECHARET", "TIMBRADORET")
    End Sub

    ''' <summary>A detail table keyed by Linea, the LIN of its payment line, with the columns named after it.</summary>
    Friend Shared Function Detalle(ByVal nombre As String, ByVal ParamArray columnas() As String) As DataTable
        Dim tabla As New DataTable(nombre)
        tabla.PrimaryKey = {tabla.Columns.Add("Linea", GetType(Integer))}
        For Each columna As String In columnas
            tabla.Columns.Add(columna, GetType(String))
        Next
        Return tabla
    End Function

    Private Sub CargarCheque(ByVal datos As DataTable)
        Copiar(datos, dtCheque)
    End Sub

    Private Sub CargarTarjeta(ByVal datos As DataTable)
        Copiar(datos, dtTarjeta)
    End Sub

    Private Sub CargarNotaCredito(ByVal datos As DataTable)
        Copiar(datos, dtNotaCredito)
    End Sub

    Private Sub CargarRetencion(ByVal datos As DataTable)
        Copiar(datos, dtRetencion)
    End Sub

    ''' <summary>
    ''' The rows that the caller handed in, in this dialog's table (the columns of the same name;
    ''' none when it handed no table, as a supplier's debit hands no withholdings).
    ''' </summary>
    Private Sub Copiar(ByVal datos As DataTable, ByVal tabla As DataTable)
        tabla.Rows.Clear()
        If datos IsNot Nothing Then tabla.Merge(datos, False, MissingSchemaAction.Ignore)
        MostrarDataGridFormaPago()
    End Sub

    Private Sub EliminaCheque()
        Quitar(dtCheque)
    End Sub

    Private Sub EliminaTarjeta()
        Quitar(dtTarjeta)
    End Sub

    Private Sub EliminaNotaCredito()
        Quitar(dtNotaCredito)
    End Sub

    Private Sub EliminaRetencion()
        Quitar(dtRetencion)
    End Sub

    ''' <summary>The detail of the payment line chosen (lineaPago) leaves its table.</summary>
    Private Sub Quitar(ByVal tabla As DataTable)
        Dim lin As Long = CLng(detFormaPago.Rows(lineaPago)("LIN"))
        For i As Integer = tabla.Rows.Count - 1 To 0 Step -1
            If Val(tabla.Rows(i)("Linea").ToString) = lin Then tabla.Rows.RemoveAt(i)
        Next
    End Sub

    Private Sub LimpiarCheque()
        Vaciar(TextBox30, TextBox29, TextBox3, TextBox4, TextBox27, TextBox26, TextBox28, Label67, Label50, Label5, Label7)
    End Sub

    Private Sub LimpiarTarjeta()
        Vaciar(TextBox32, TextBox31, Label68)
    End Sub

    Private Sub LimpiarNotaCredito()
        TextBox33.Text = ""
    End Sub

    Private Sub LimpiarRetencion()
        Vaciar(TextBox6, TextBox7, Label9)
    End Sub

    ''' <summary>The payment's amount takes the decimals of its currency (Moneda): none where the currency has none.</summary>
    Private Sub DecimalMonedaPago()
        canDecimalesFormaPago = If(CDbl(Val(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Moneda, EmpCodigo))) = 0, 0, CANDECIMALESIMPORTE)
        TxtMoneda32.TxtMonedaDecimales = canDecimalesFormaPago
    End Sub

    ''' <summary>The company's default currency as the payment's, with its decimals and rate.</summary>
    Private Sub MonedaPredeterminadaPago()
        Dim datos As DataTable = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables(0)
        If datos.Rows.Count = 0 Then
            Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
            Exit Sub
        End If
        TextBox24.Tag = datos.Rows(0)("CODMONEDA")
        TextBox24.Text = datos.Rows(0)("NUMMONEDA").ToString
        Label55.Text = datos.Rows(0)("DESMONEDA").ToString
        codmoneda = CLng(TextBox24.Tag)
        Moneda = TextBox24.Text
        DecimalMonedaPago()
        MonedaCotizacionPago()
    End Sub

    ''' <summary>The rates of the payment's currency (TextBox24) on the payment's date, as the purchase takes them.</summary>
    Private Sub MonedaCotizacionPago()
        Dim datos As DataTable = sentFuncion.Moneda_Cotizacion(EmpCodigo, CLng(Val(TextBox24.Tag)), Fecha2.FechaCadena).Tables(0)
        If datos.Rows.Count = 0 Then
            Mensaje("No existe una cotización cargada para la fecha " + Fecha2.FechaCadena + " , por favor ingrese una", WinPopup1)
            Exit Sub
        End If
        TxtMoneda36.TextoSQL(datos.Rows(0)("Cotizacion1Compra").ToString)
        TxtMoneda34.TextoSQL(datos.Rows(0)("Cotizacion2Compra").ToString)
    End Sub

    ''' <summary>The change (paid beyond the total) and what is still to pay, shown beside the totals.</summary>
    Private Sub CalcularVuelto()
        vuelto = importeIngresado - importeTotal
        diferencia = If(vuelto >= 0, 0, importeTotal - importeIngresado)
        TxtMonedaVuelto.TextoSQL(Math.Max(vuelto, 0))
        Label74.Text = TxtTotalFormaPago.Text
        Label73.Text = TxtMonedaVuelto.Text
    End Sub

    Private Sub MostrarDataGridFormaPago()
        Dim grillas As DataGrid() = {dgFormaPago, dgCheque, dgTarjeta, dgNotaCredito, dgRetencion}
        Dim tablas As DataTable() = {detFormaPago, dtCheque, dtTarjeta, dtNotaCredito, dtRetencion}
        For i As Integer = 0 To grillas.Length - 1
            grillas(i).DataSource = If(tablas(i).Rows.Count > 0, tablas(i), Nothing)
        Next
    End Sub

    ''' <summary>
    ''' The payment typed (type, currency, rates, amount, register and concept) becomes a line, or
    ''' changes the line chosen, with its cheque, card, credit note or withholding; the paid total
    ''' and the change are worked again as the load works them.
    ''' </summary>
    Private Sub cmdAceptaFormaPago_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAceptaFormaPago.Click
        If Falta(Val(TextBox5.Tag) = 0 OrElse Val(TextBox24.Tag) = 0 OrElse TxtMoneda32.ValorDecimal = 0, "Ingrese la Forma de Pago, la Moneda y el Importe", TextBox5) Then Exit Sub
        CodTipoPago = CLng(TextBox5.Tag)
        TipoPago = TextBox5.Text.Trim
        codmoneda = CLng(TextBox24.Tag)
        Moneda = TextBox24.Text.Trim
        cotizacion1.TextoSQL(TxtMoneda36.TxtMonedaBase)
        cotizacion2.TextoSQL(TxtMoneda34.TxtMonedaBase)
        TxtImporteFormaPago.TextoSQL(TxtMoneda32.TxtMonedaBase)
        NumCaja = CLng(Val(TextBox1.Tag))
        NumeroCaja = TextBox1.Text.Trim
        CodConcepto = CLng(Val(TextBox2.Tag))
        NumConcepto = TextBox2.Text.Trim
        DesConcepto = Label2.Text
        Dim lin As Integer = If(modificarFormaPago, CInt(detFormaPago.Rows(lineaPago)("LIN")), detFormaPago.Rows.Count + 1)
        For Each tabla As DataTable In {dtCheque, dtTarjeta, dtNotaCredito, dtRetencion}
            If modificarFormaPago Then Quitar(tabla)
        Next
        Select Case TipoPago
            Case "CHE" : dtCheque.Rows.Add(lin, Val(TextBox30.Tag), Label67.Text, TextBox29.Text.Trim, TextBox27.Text.Trim, TextBox26.Text.Trim, TextBox28.Text, Val(TextBox3.Tag))
            Case "TAR" : dtTarjeta.Rows.Add(lin, Val(TextBox32.Tag), Label68.Text, TextBox31.Text.Trim)
            Case "NC" : dtNotaCredito.Rows.Add(lin, TextBox33.Text.Trim)
            Case "RET" : dtRetencion.Rows.Add(lin, Val(TextBox6.Tag), TextBox6.Text.Trim, Label9.Text, "", TextBox7.Text.Trim, Fecha4.FechaCadena, timbradoRetencion)
        End Select
        MakeDataSetFormaPago()
        CargarFormaPago(detFormaPago.Copy)
        CalcularVuelto()
        LimpiarCheque()
        LimpiarTarjeta()
        LimpiarNotaCredito()
        LimpiarRetencion()
        cmdEliminaFormaPago.Enabled = False
        MostrarDataGridFormaPago()
    End Sub

    Private Sub cmdEliminaFormaPago_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEliminaFormaPago.Click
        EliminarDetalleFormaPago()
    End Sub

    ''' <summary>The payment line clicked is loaded to be changed or deleted.</summary>
    Private Sub dgFormaPago_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgFormaPago.MouseUp
        Dim punto As DataGrid.HitTestInfo = dgFormaPago.HitTest(e.X, e.Y)
        If (punto.Type <> DataGrid.HitTestType.Cell AndAlso punto.Type <> DataGrid.HitTestType.RowHeader) OrElse punto.Row >= detFormaPago.Rows.Count Then Exit Sub
        lineaPago = punto.Row
        linea_6 = punto.Row + 1
        linea = punto.Row
        dgFormaPago.Select(punto.Row)
        Dim fila As DataRow = detFormaPago.Rows(punto.Row)
        TextBox24.Tag = fila("CODMONEDA")
        TextBox24.Text = fila("NUMMONEDA").ToString
        TxtMoneda36.TextoSQL(fila("COTIZACION1").ToString)
        TxtMoneda34.TextoSQL(fila("COTIZACION2").ToString)
        CargarLineaFormaPago()
        modificarFormaPago = True
        cmdEliminaFormaPago.Enabled = True
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl1.SelectedIndexChanged
        MostrarDataGridFormaPago()
    End Sub

    ''' <summary>The payments are accepted: the caller takes the tables and the withholding's stamp.</summary>
    Private Sub cmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAceptar.Click
        If dtRetencion.Rows.Count > 0 Then timbradoRetencion = dtRetencion.Rows(0)("TIMBRADORET").ToString
        DialogResult = DialogResult.OK
    End Sub

End Class
End Namespace
