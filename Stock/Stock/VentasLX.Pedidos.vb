' Loads a customer order's lines into the sales form's detail grid, one product at a time. For
' each line it fills the form's entry controls, calls MakeDataSet to append the line to detVentas,
' then clears the controls with limpiarDetalle. CargarDetallePedido reads the order's lines,
' checks stock through ValidarCantidad, and compares each stored price with the current list price
' that SugerirPrecioActual computes. CargarPedidosNOcubiertos opens a dialog and passes the
' pending lines it returns to CargarDetalleVentaPedidoNoCubierto. Both loaders share the
' form-level detail controls, so each row must follow the order fill, MakeDataSet, clear. Remision
' asks whether to open the delivery-note form and sets Principal.generaremision around it.
Imports MetroFramework
Imports System.Data
Imports System.Data.SqlClient
Imports LaMarvin.Windows.Forms
Imports System.Drawing.Imaging
Imports System.Data.SqlTypes

Namespace Stock
Partial Public Class VentasLX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds detVentas from order codPedido and keeps only lines that pass the stock check. As
    ''' an example, take an ordered quantity of 10, a pending quantity of 4, stock of 5 and
    ''' StockNegativo at 0. With codremision set, 5 &lt; 4 is false and the line is kept; with
    ''' codremision at 0, 5 &lt; 10 is true and the line is skipped with a message.
    ''' </summary>
    Private Sub CargarDetallePedido(ByVal codPedido As Long)
        Dim i As Integer
        Dim cant As Decimal
        Dim cantidadPedido As Decimal
        Dim precioUnit As Decimal
        Dim empezar As Long = 0
        Dim nombreProducto As String
        Dim sinEntregar As Long = 0

        Try
            detallePedido = sentVentas.RecorrerDetallePedido(codPedido)
            limpiarDetalle()
            detVentas.Rows.Clear()

            For i = 0 To detallePedido.Rows.Count - 1
                ' ValidarCantidad returns the branch stock for the product, or 0 when there is no
                ' stock row or, with negative stock disallowed, when stock is zero or below.
                cant = ValidarCantidad(detallePedido.Rows(i).Item("CODPRODUCTO"), Val(txtNumSucursal.Tag), detallePedido.Rows(i).Item("CANTIDAD"))
                cantidadPedido = detallePedido.Rows(i).Item("CANTIDAD")
                pendiente = detallePedido.Rows(i).Item("PENDIENTE")

                If detallePedido.Rows(i).Item("CANTIDAD") = detallePedido.Rows(i).Item("CANTIDADENTREGA") Then
                    empezar = empezar + 1
                Else
                    sinEntregar = sinEntregar + 1
                    todoentregado = False
                End If

                ' For a delivery-note load, the stock test below uses the pending quantity instead
                ' of the full ordered quantity.
                If codremision <> 0 Then
                    cantidadPedido = pendiente
                End If

                ' When negative stock is not allowed, rows without enough stock are left out of the
                ' invoice; the loop goes on with the next row.
                If StockNegativo = 0 And cant < cantidadPedido Then
                    nombreProducto = Principal.funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", detallePedido.Rows(i).Item("CODPRODUCTO"), Principal.EmpCodigo)
                    MsgBox("El producto " & nombreProducto & " no tiene stock suficiente.")
                    Continue For
                End If

                ' cantidadPedido is reset here from the formatted CANTIDAD, so the invoice line
                ' carries the full ordered quantity even when the pending quantity was used for
                ' the stock test.
                TxtMoneda3.TextoSQL(CDec(detallePedido.Rows(i).Item("CANTIDAD")))
                cantidadPedido = TxtMoneda3.Text
                TextBox9.Text = detallePedido.Rows(i).Item("CODIGOBARRA")
                TextBox9.Tag = detallePedido.Rows(i).Item("codproducto")
                TextBox10.Text = detallePedido.Rows(i).Item("DESPRODUCTO")
                TxtMoneda19.Text = detallePedido.Rows(i).Item("PORCENTAJEIVA")

                TxtMoneda4.TextoSQL(CDec(detallePedido.Rows(i).Item("PRECIOVENTABRUTO")))
                precioUnit = TxtMoneda4.Text

                ' SugerirPrecioActual leaves the current list price in precioventalistaActual.
                ' When TextBox11 is 1, IVA is added on top: 100 at 22% gives 122, then Ajuste to 2
                ' places and rounding to canDecimales.
                SugerirPrecioActual(TextBox9.Tag, listaprecio)
                If TextBox11.Text = 1 Then
                    Dim preproducto As Decimal = precioventalistaActual
                    Dim precioventalistaActualConIva As Decimal
                    Dim porcentajeIva As Decimal
                    ' With Principal.CALCIVA at 0 the rate comes from the line's own
                    ' PORCENTAJEIVA; otherwise it comes from TxtMoneda22.
                    If Principal.CALCIVA = 0 Then
                        porcentajeIva = TxtMoneda19.Text
                    Else
                        porcentajeIva = TxtMoneda22.Text
                    End If
                    precioventalistaActualConIva = preproducto + ((preproducto * porcentajeIva) / 100)
                    precioventalistaActualConIva = sentFuncion.Ajuste(precioventalistaActualConIva, 2)
                    precioventalistaActualConIva = Math.Round(precioventalistaActualConIva, canDecimales)
                    precioventalistaActual = precioventalistaActualConIva
                End If

                Dim precioventaactual_texto As New TxtMoneda.TxtMoneda
                precioventaactual_texto.Text = precioventalistaActual
                precioventaactual_texto.TextoSQL(precioventaactual_texto.Text)

                Dim clave As Long = Principal.funcion.Validar_Tabla("CODLINEA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, "")

                ' A price difference only produces a notice, and no notice appears when the
                ' product's CODLINEA is 140. The line always keeps the price stored with the
                ' order.
                If precioUnit <> precioventalistaActual And clave <> 140 Then
                    MsgBox("El Producto " & detallePedido.Rows(i).Item("CODIGOBARRA") & " " & detallePedido.Rows(i).Item("DESPRODUCTO") & vbNewLine & "tiene una variacion en el precio de venta, actualmente es: " & precioventaactual_texto.Text & vbNewLine & "El Producto se incluirá igual en la factura con el precio del presupuesto.", vbInformation, "Verificación de Stock")
                End If

                ' The line total goes into TxtMoneda6 when the line has IVA and into TxtMoneda5
                ' when it does not. For example, 3 × 12.50 gives 37.50 in one field and 0 in the
                ' other.
                If detallePedido.Rows(i).Item("IVA") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(cantidadPedido * precioUnit)
                Else
                    TxtMoneda5.TextoSQL(cantidadPedido * precioUnit)
                    TxtMoneda6.Text = 0
                End If

                TextBox10.Tag = detallePedido.Rows(i).Item("CODMONEDA")
                TxtMoneda18.TextoSQL(CDec(detallePedido.Rows(i).Item("COSTOULTIMO")))
                TxtMoneda28.TextoSQL(CDec(detallePedido.Rows(i).Item("COSTOPROMEDIO")))
                TxtMoneda19.TextoSQL(CDec(detallePedido.Rows(i).Item("IVA")))
                If detallePedido.Rows(i).Item("DESCUENTO") > 0 Then
                    TxtMoneda17.TextoSQL(CDec(detallePedido.Rows(i).Item("DESCUENTO")))
                    TxtMoneda29.TextoSQL(CDec(detallePedido.Rows(i).Item("DESCUENTO")))
                    TxtMoneda21.TextoSQL(CDec(detallePedido.Rows(i).Item("DESCUENTO")))
                Else
                    TxtMoneda17.TextoSQL(CDec(detallePedido.Rows(i).Item("DESCUENTO")))
                    TxtMoneda29.TextoSQL(CDec(detallePedido.Rows(i).Item("DESCUENTO")))
                    TxtMoneda21.TextoSQL(CDec(detallePedido.Rows(i).Item("DESCUENTO")))
                End If
                TxtMoneda20.TextoSQL(CDec(detallePedido.Rows(i).Item("COHEFICIENTE")))
                TxtMoneda30.TextoSQL(CDec(detallePedido.Rows(i).Item("PORCENCOMI")))
                ' The currency routines run after the IVA, discount and coefficient fields are set
                ' and before MakeDataSet, which appends the row using the order's LINEANUMERO.
                ' limpiarDetalle then empties the controls for the next line.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet(detallePedido.Rows(i).Item("LINEANUMERO"))
                limpiarDetalle()

            Next

        Finally
            ' Runs even when a line throws, so the grid is bound to the rows added so far and the
            ' cursor is placed on the last one.
            MakeDataStyle()
            dgDetalle.DataSource = detVentas
            dgDetalle.CurrentRowIndex = detVentas.Rows.Count - 1
        End Try
    End Sub

    ''' <summary>
    ''' Loads the pending order lines for the customer in TextBox2.Tag at the current branch and
    ''' company. If the load fails, the exception text is shown and detPedidoNo stays as the empty
    ''' table created just above.
    ''' </summary>
    Sub cargardetallePedidoNoCubierto()
        detPedidoNo = New DataTable("detPedidoNo")
        detPedidoNo.Rows.Clear()
        Try
            detPedidoNo = sentVentas.DsDetallePedidoNoCubierto(TextBox2.Tag, Principal.SucCodigo, Principal.EmpCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The dialog receives the customer in TextBox2.Tag. Its detPedidoNo is read after it closes
    ''' but before Dispose, and is then loaded into the grid.
    ''' </summary>
    Private Sub CargarPedidosNOcubiertos()
        Dim pedidosNoCubiertos As New frmPedidoNoCubierto()
        pedidosNoCubiertos.TextBox2.Tag = TextBox2.Tag
        pedidosNoCubiertos.ShowDialog()
        detPedidoNo = pedidosNoCubiertos.detPedidoNo
        CargarDetalleVentaPedidoNoCubierto()
        pedidosNoCubiertos.Dispose()
    End Sub

    ''' <summary>
    ''' Loads only rows whose Estado is "A", using the pending quantity CANTIDADPEN. Unlike the
    ''' order loader, it makes no stock or price check and rounds line totals to canDecimales.
    ''' </summary>
    Sub CargarDetalleVentaPedidoNoCubierto()
        Dim i As Integer
        Dim precioUnit As Decimal
        Dim cantidadPedido As Decimal
        limpiarDetalle()
        detVentas.Rows.Clear()

        Try
            For i = 0 To detPedidoNo.Rows.Count - 1
                If detPedidoNo.Rows(i).Item("Estado") = "A" Then
                    TextBox9.Tag = detPedidoNo.Rows(i).Item("CODPRODUCTO")
                    TextBox9.Text = detPedidoNo.Rows(i).Item("CODIGOBARRA")
                    TextBox10.Text = detPedidoNo.Rows(i).Item("DESPRODUCTO")
                    cantidadPedido = detPedidoNo.Rows(i).Item("CANTIDADPEN")

                    TxtMoneda3.TextoSQL(cantidadPedido)
                    precioUnit = detPedidoNo.Rows(i).Item("PRECIOVENTABRUTO")

                    TxtMoneda4.TextoSQL(precioUnit)

                    If detPedidoNo.Rows(i).Item("IVA") > 0 Then
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Math.Round(cantidadPedido * precioUnit, canDecimales))
                    Else
                        TxtMoneda5.TextoSQL(Math.Round(cantidadPedido * precioUnit, canDecimales))
                        TxtMoneda6.Text = 0
                    End If

                    TextBox10.Tag = detPedidoNo.Rows(i).Item("CODMONEDA")
                    TxtMoneda18.TextoSQL(CDec(detPedidoNo.Rows(i).Item("COSTOULTIMO")))
                    TxtMoneda28.TextoSQL(CDec(detPedidoNo.Rows(i).Item("COSTOPROMEDIO")))
                    TxtMoneda19.TextoSQL(CDec(detPedidoNo.Rows(i).Item("IVA")))
                    TxtMoneda29.TextoSQL(CDec(detPedidoNo.Rows(i).Item("DESCUENTO")))
                    TxtMoneda21.TextoSQL(CDec(detPedidoNo.Rows(i).Item("DESCUENTO")))
                    ' TxtMoneda23 is reformatted with its own current text, so it keeps whatever
                    ' value it held before this row.
                    TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                    TxtMoneda20.TextoSQL(CDec(detPedidoNo.Rows(i).Item("COHEFICIENTE")))
                    TxtMoneda30.TextoSQL(CDec(detPedidoNo.Rows(i).Item("PORCENCOMI")))
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()
                    ' precioventalista is set from the row before MakeDataSet, which is given 0
                    ' instead of an order line number.
                    precioventalista = detPedidoNo.Rows(i).Item("PRECIOVENTALISTA")
                    MakeDataSet(0)
                    limpiarDetalle()
                End If
            Next
        Finally
            MakeDataStyle()
            Try
                ' An empty result clears the table styles and data source so the grid shows
                ' nothing; otherwise the current cell is set to the last row, first column.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detVentas
                    Dim p As Integer = detVentas.Rows.Count - 1
                    Dim c As New DataGridCell(p, 0)
                    dgDetalle.CurrentCell = c
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Finds the product's price for list CODIGO_LISTA among its price rows and leaves it in
    ''' precioventalistaActual. When RadioButton2 is checked, the credit surcharge is added: 200
    ''' with PORCENRECARGOCREDITO at 10 gives 220. If no row has the list, the price stays 0.
    ''' </summary>
    Sub SugerirPrecioActual(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim i, j As Integer
        Dim ListaProductoPrecio As Decimal
        Dim TasaCotizacion As Decimal
        Dim CotizacionBaseProducto As Decimal
        Dim CodlistaProductoPrecio As Decimal
        Dim PrecioVentaProductoPrecio As Decimal
        Dim RecargoCredito As Decimal = 0
        Dim codemonedalista As Long

        Dim codLista As Long = CODIGO_LISTA
        Dim ds As DataSet = sentVentas.Producto_Precio(codigo, Principal.EmpCodigo, Principal.SucCodigo)
        detPrecio = ds.Tables("Table")

        ListaProductoPrecio = 0

        ' Passes set the match priority: 1 needs list, TextBox6 currency and TextBox14 priority; 2
        ' needs list and TextBox6 currency; 3 and 4 take the list in the TextBox15 or TextBox16
        ' currency and convert it; 5 takes any row of the list and converts it. In passes 1 to 4,
        ' a match assigns j = 5 and leaves the pass, which ends the outer loop.
        For j = 1 To 5

            For i = 0 To detPrecio.Rows.Count - 1
                codemonedalista = detPrecio.Rows(i).Item("codmoneda")
                ' DecimalPrecio and CotizacionMonedaPrecio run with each row's currency before the
                ' row is matched, so they also run for rows that do not match.
                DecimalPrecio(codemonedalista)
                CotizacionMonedaPrecio(codemonedalista)

                txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                PrecioVentaProductoPrecio = txtPrecio.Text
                CodlistaProductoPrecio = detPrecio.Rows(i).Item("codlista")

                Select Case j
                    Case 1
                        If detPrecio.Rows(i).Item("codlista") = codLista And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            ListaProductoPrecio = txtPrecio.Text
                            j = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i).Item("CODLISTA") = codLista And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            ListaProductoPrecio = txtPrecio.Text
                            j = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(i).Item("CODLISTA") = codLista And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag Then
                            TasaCotizacion = TxtMoneda1.Text
                            CotizacionBaseProducto = TxtMoneda24.Text
                            ' The conversion is price × TxtMoneda24 / TxtMoneda1. For example, 10
                            ' × 40 / 1 gives 400, which is then adjusted to canDecimales.
                            txtPrecio.Text = sentFuncion.Ajuste(PrecioVentaProductoPrecio * CotizacionBaseProducto / TasaCotizacion, canDecimales)
                            ListaProductoPrecio = txtPrecio.Text
                            j = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i).Item("CODLISTA") = codLista And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag Then
                            TasaCotizacion = TxtMoneda1.Text
                            CotizacionBaseProducto = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(PrecioVentaProductoPrecio * CotizacionBaseProducto / TasaCotizacion, canDecimales)
                            ListaProductoPrecio = txtPrecio.Text
                            j = 5
                            Exit For
                        End If
                    ' Pass 5 has no Exit For, so it keeps scanning and the last row of the list
                    ' wins. Setting j = 5 here changes nothing, because this is already the last
                    ' pass.
                    Case 5
                        If detPrecio.Rows(i).Item("CODLISTA") = codLista Then
                            TasaCotizacion = TxtMoneda1.Text
                            CotizacionBaseProducto = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(PrecioVentaProductoPrecio * CotizacionBaseProducto / TasaCotizacion, canDecimales)
                            ListaProductoPrecio = txtPrecio.Text
                            j = 5
                        End If
                End Select
            Next
        Next

        ' The surcharge is a percentage of the list price found; it is computed even when the cash
        ' option is selected and then not applied.
        RecargoCredito = Decimal.Divide(Decimal.Multiply(ListaProductoPrecio, CType(Principal.PORCENRECARGOCREDITO, Decimal)), 100)

        If RadioButton2.Checked = True Then
            precioventalistaActual = ListaProductoPrecio + RecargoCredito
        Else
            precioventalistaActual = ListaProductoPrecio
        End If
    End Sub

    ''' <summary>
    ''' Locks only the branch, TextBox6 and TextBox18. The unlock routine below also reopens
    ''' TextBox2, TextBox7 and the product entry fields.
    ''' </summary>
    Private Sub BloquearDatosDePedido()
        txtNumSucursal.ReadOnly = True
        TextBox6.ReadOnly = True
        TextBox18.ReadOnly = True
    End Sub

    Private Sub DesBloquearDatosDePedido()
        txtNumSucursal.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox2.ReadOnly = False
        TextBox7.ReadOnly = False
        TextBox18.ReadOnly = False
        TextBox9.ReadOnly = False
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TxtMoneda3.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns the stock row's quantity in every case except two: it returns 0 when the product has
    ''' no row at the branch, and 0 when negative stock is disallowed and the quantity is zero or
    ''' less. The cantidad argument changes no result, because both branches return the stock. With
    ''' negative stock allowed, a negative quantity is returned as read. The reader dr is closed
    ''' before each return.
    ''' </summary>
    Private Function ValidarCantidad(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal cantidad As Decimal) As Decimal
        dr = sentVentas.Producto_Sucursal(codProducto, codSucursal)
        Dim cantidadProducto As Decimal
        If dr.HasRows = False Then
            dr.Close()
            Return 0
        Else
            dr.Read()
            cantidadProducto = dr.Item("cantidad")
            If StockNegativo = 0 Then
                If cantidadProducto <= 0 Then
                    dr.Close()
                    Return 0
                Else
                    If cantidad > cantidadProducto Then
                        dr.Close()
                        Return cantidadProducto
                    End If
                End If
            End If
            dr.Close()
            Return cantidadProducto
        End If

    End Function

    ''' <summary>
    ''' Prefills the delivery-note form with "FAC", this form's TextBox4 and TextBox5, and TextBox1
    ''' as the TextBox4 tag, then asks for confirmation.
    ''' </summary>
    Private Sub Remision()
        Dim remision As New EntregaMercaderiaRemisionCOPIA2()
        Dim mensaje As New frmMensaje()
        remision.TextBox3.Text = "FAC"
        remision.TextBox4.Text = Me.TextBox4.Text
        remision.TextBox5.Text = Me.TextBox5.Text
        remision.TextBox4.Tag = Me.TextBox1.Text

        mensaje.lblMensaje.Text = "¿Desea generar Remision?"
        mensaje.ShowDialog()
        mensaje.cmdSi.Focus()
        If mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' Principal.generaremision is 1 only while the delivery-note dialog is open and is
            ' reset to 0 whatever the answer. Both forms are disposed afterwards.
            Principal.generaremision = 1
            remision.ShowDialog()
        End If
        Principal.generaremision = 0
        remision.Dispose()
        mensaje.Dispose()
    End Sub

End Class
End Namespace
