Namespace Stock
''' <summary>
''' What the older copy of the tinting screen that invoices the order calls and no file holds, taken
''' from its copies with the same boxes (Tintometriconofake, Tintometrico): the buttons of browse and
''' edit mode, a new order, the clearing of its colour and line, the list of invoiced orders and the
''' order shown, the customer's balance, and a line (with its product) added, loaded back or taken out.
''' </summary>
Partial Public Class TintometricoJalralia

    ''' <summary>Browse mode: the record commands on, Grabar and Cancelar off.</summary>
    Public Sub HabilitarBotones()
        Tintometrico.Botones(True, cmdGrabar, cmdCancelar, cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdReporte, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo)
    End Sub

    ''' <summary>A new order: edit mode, an empty order dated today and its number (traer_orden).</summary>
    Public Sub Nuevo()
        Tintometrico.Botones(False, cmdGrabar, cmdCancelar, cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdReporte, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo)
        Limpiar_cabecera()
        Limpiar_detalle()
        Tintometriconofake.VaciarOrden(Me, detVentas, dgDetalle)
        total = 0
        Fecha1.Text = Now.ToShortDateString
        traer_orden()
        cmdGrabar.Text = "&Grabar"
    End Sub

    ''' <summary>The colour's boxes: its code, remark, price and quantity, its brand, base and size.</summary>
    Private Sub Limpiar_cabecera()
        Tintometrico.Vaciar(Me, "TextBox1", "TextBox3", "TxtMoneda1", "TxtMoneda5", "TextBox29", "Label57", "rbBase1", "rbBase2", "rbBase3", "rbBase4", "rbBase5", "rbBase6", "rbBase7", "rbMedida13", "rbMedida14", "rbMedida15")
    End Sub

    ''' <summary>The boxes of the line being added or changed, its product too.</summary>
    Private Sub Limpiar_detalle()
        Tintometrico.Vaciar(Me, Tintometriconofake.CajasDetalle)
        For Each caja As TextBox In {TextBox10, TextBox11, TextBox12, TextBox19}
            caja.Tag = 0
        Next
        EstadoDetalle = 0
    End Sub

    ''' <summary>The company's invoiced orders (dtCodigo), read again when CargarDatos asks it.</summary>
    Public Sub VerificarDatos()
        If CargarDatos OrElse dtCodigo Is Nothing Then dtCodigo = SentTintometrico.DsRecorrerCodigoInmo(EmpCodigo)
        CargarDatos = False
    End Sub

    ''' <summary>The boxes that show the order (by name), and the columns of DsRecorrerDescripcionInmo for their text and code, as Tintometriconofake binds them.</summary>
    Private Shared ReadOnly CajasOrden As String(,) = {{"TextBox4", "NUMCLIENTE", "CODCLIENTE"}, {"Label11", "APELLIDO", ""}, {"TextBox6", "NUMPREPARADOR", ""}, {"Label14", "DESPREPARADOR", ""},
        {"TextBox2", "NUMVENTA", "CODVENTA"}, {"Label38", "ORDEN", ""}, {"TextBox22", "CODVENTA", ""}, {"TxtMoneda2", "TOTAL", ""}, {"TxtMoneda7", "TOTALVENTA", ""},
        {"TextBox13", "NUMCOMPROBANTE", "CODCOMPROBANTE"}, {"Label28", "DESCOMPROBANTE", ""}, {"TextBox15", "NUMVENDEDOR", "CODVENDEDOR"}, {"Label32", "DESVENDEDOR", ""},
        {"TextBox16", "NUMCONDICION", "CODCONDICION"}, {"Label33", "DESCONDICION", ""}, {"TextBox17", "NUMLISTA", "CODLISTA"}, {"Label34", "DESLISTA", ""},
        {"TextBox28", "NUMFORCOBRO", "CODFORCOBRO"}, {"Label56", "DESFORCOBRO", ""}, {"GroupBox4", "", "MODALIDADPAGO"}}

    ''' <summary>The order at the list's position (dtCodigo): its sale, customer, preparer, voucher, seller, condition, price list and collection, and its modality (credit or cash).</summary>
    Private Sub AsignarDataBinds()
        If dtCodigo Is Nothing OrElse dtCodigo.Rows.Count = 0 Then Exit Sub
        TextBox100.Tag = dtCodigo.Rows(Me.BindingContext(dtCodigo).Position)("CODTINTOMETRICO")
        Dim orden As DataTable = SentTintometrico.DsRecorrerDescripcionInmo(Val(TextBox100.Tag))
        If orden.Rows.Count = 0 Then Exit Sub
        For i As Integer = 0 To CajasOrden.GetUpperBound(0)
            Dim caja As Control = Controls.Find(CajasOrden(i, 0), True)(0)
            If CajasOrden(i, 1) <> "" Then caja.Text = orden.Rows(0)(CajasOrden(i, 1)).ToString.Trim
            If CajasOrden(i, 2) <> "" Then caja.Tag = orden.Rows(0)(CajasOrden(i, 2))
        Next
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        RadioButton1.Checked = Val(GroupBox4.Tag & "") = 0
        RadioButton2.Checked = Not RadioButton1.Checked
    End Sub

    ''' <summary>
    ''' The customer's balance and its cheques not yet cashed (SaldoCliente): the credit left of its
    ''' limit (TxtMoneda25), its cheques (TxtMoneda35) and the first due date of its invoices and
    ''' promissory notes (minimafecha, from the last row read), as Tintometriconofake reads them.
    ''' </summary>
    Private Sub saldocliente()
        totalsaldo = 0
        totalcheques = 0
        Dim factura As String = "", pagare As String = "", cuentaFactura As Integer, cuentaPagare As Integer
        dr = SentSaldoCliente.SaldoCliente(TextBox4.Tag, Principal.EmpCodigo, Fecha1.Text)
        While dr.Read
            totalsaldo += dr("saldocliente")
            totalcheques += dr("saldocheque")
            factura = dr("vencimientofactura") : pagare = dr("vencimientopagare")
            cuentaFactura = dr("cuentafactura") : cuentaPagare = dr("cuentapagare")
        End While
        dr.Close()
        If cuentaPagare > 0 Then minimafecha = pagare
        If cuentaFactura > 0 AndAlso (minimafecha = "" OrElse CDate(factura) < CDate(minimafecha)) Then minimafecha = factura
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.TextoSQL((LimiteCredito - totalsaldo) - totalcheques)
        TxtMoneda35.DataBindings.Clear()
        TxtMoneda35.TextoSQL(totalcheques)
    End Sub

    ''' <summary>The line in the line's boxes, with its product, into the table: the row of the line being changed (CargarLinea), else a new row.</summary>
    Private Sub MakeDataSet(ByVal estado As Integer)
        If detVentas.Columns.Count = 0 Then Tintometriconofake.ColumnasConProducto(detVentas)
        If myDataSet.Tables.Contains("detVentas") = False Then myDataSet.Tables.Add(detVentas)
        Tintometriconofake.LineaConProducto(Me, detVentas, EstadoDetalle = 0, Linea)
    End Sub

    Private Sub MakeDataStyle()
        Tintometrico.DGStyle(dgDetalle)
    End Sub

    ''' <summary>The next line: its boxes empty and the colour's code to type.</summary>
    Private Sub agregarNuevoDetalle()
        Limpiar_detalle()
        txtFocus.Text = "linea"
        TextBox1.Focus()
    End Sub

    ''' <summary>The line clicked (Linea) back in the line's boxes, with its product, to be changed.</summary>
    Private Sub CargarLinea()
        If Linea < 1 OrElse Linea > detVentas.Rows.Count Then Exit Sub
        Dim fila As DataRow = detVentas.Rows(Linea - 1)
        Tintometrico.FilaALinea(Me, fila)
        TextBox19.Tag = fila("CodProducto")
        TextBox19.Text = fila("CodigoBarra").ToString
        Label37.Text = fila("DesProducto").ToString
        EstadoDetalle = 2
    End Sub

    ''' <summary>The line clicked (Linea) taken out of the lines' table once confirmed, and the others numbered again.</summary>
    Private Sub EliminarDetalle()
        If Linea < 1 OrElse Linea > detVentas.Rows.Count Then Exit Sub
        Dim confirmacion As New frmMensaje
        confirmacion.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
        If confirmacion.ShowDialog() = System.Windows.Forms.DialogResult.Yes Then
            detVentas.Rows.RemoveAt(Linea - 1)
            For i As Integer = 0 To detVentas.Rows.Count - 1
                detVentas.Rows(i)("Lin") = i + 1
            Next
        End If
        confirmacion.Dispose()
        Linea = 0
        Limpiar_detalle()
        If detVentas.Rows.Count = 0 Then dgDetalle.TableStyles.Clear() : dgDetalle.DataSource = Nothing
    End Sub

End Class
End Namespace
