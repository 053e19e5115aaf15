' Sends sales to electronic invoicing, works out the first due date, cancels or deletes a sale,
' and moves between sales records on the form. Navigation keeps a small window of sale rows in
' dtRecorrer. Primero, Siguiente, Anterior and Ultimo move the binding position. They call
' VerificarDatos to fetch the window again around Codigos(1) when they jump to an end or reach an
' edge. AsignarDataBinds then loads the header, electronic status, returns and detail for the
' current code. Cancelar and Eliminar end by clearing the form and calling VerificarDatos, so the
' window is built again.
Option Compare Text

Imports Funcion.Funcion
Imports SentVentas.Ventas
Imports SentDetallePc.DetPc
Imports SentAutorizacion.Autorizacion
Imports SentCompra
Imports SentOrdenCompra
Imports SentComprasRecepcion
Imports SentComprasImportacion
Imports SentFacturaAPagar
Imports SentCobrador
Imports FacturacionElectronica
Imports FnFE

Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Shared instance used here by VerificarDatos and AsignarDataBinds to fetch the navigation
    ''' window and sale header, and by Eliminar to delete the sale.
    ''' </summary>
    Private objVentas As New SentVentas.Ventas
    ''' <summary>
    ''' Used by Cancelar to clear authorizations that were granted for the machine, company, branch
    ''' and user while the sale was being entered.
    ''' </summary>
    Private objAutorizacion As New SentAutorizacion.Autorizacion


    ''' <summary>
    ''' Does nothing unless PCElectronico is set. The configured mode picks the path: asynchronous
    ''' sends a one-row table of sale codes plus branch and voucher type, while synchronous sends
    ''' the single sale code directly.
    ''' </summary>
    Private Function EnviarComprobanteElectronico(CodVenta As Long, CodSucursal As Short) As Boolean

        If PCElectronico Then
            Dim fac As IDocumentoElectronico = New VentaDE(EmpCodigo)

            If Configuracion.config.Asincrono = EnvioAsincrono.SiAsincrono Then

                Dim dataTable As DataTable
                ' The asynchronous call takes a table of CODVENTA values, so a single sale is
                ' wrapped as a one-row table.
                dataTable = FuncionFE.makeDataTable(New String() {"CODVENTA"})
                dataTable.Rows.Add(CodVenta)

                Dim sucursal As String
                ' The branch passed on is the first three characters of the displayed sale number,
                ' so TxtNumVenta must hold at least three characters here.
                sucursal = TxtNumVenta.Text.Trim.Substring(0, 3)


                fac.ProcesarDocumentoElectronicoAsincrono(dataTable, sucursal, TxtTipoComprobante.Tag, 0, True)

            Else
                fac.ProcesarDocumentoElectronicoSincrono(CodVenta, True)
            End If
        End If

    End Function

    ''' <summary>
    ''' Splits diasVencimiento into an installment count and a day interval, then shows the first
    ''' due date as sale date plus frecuencia. For example, 20 days gives frecuencia 20 with 0
    ''' installments. 90 days gives 90/30 = 3, a whole quotient, so there are 3 installments every
    ''' 30 days and the first is due 30 days out.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0
        ' Terms of 30 days or less are a single payment due that many days after the sale.
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = (diasVencimiento / 30)
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento ''tantos dias despues de la fecha
                cantidadcuotas = 0
            End If
        End If
        NumericUpDown1.Value = cantidadcuotas

        ' TxtFechaVenta must hold a valid date, or CDate throws.
        TextBox22.Text = CDate(TxtFechaVenta.Text).AddDays(frecuencia)

    End Sub
    ''' <summary>
    ''' The confirmation opens with No selected, so pressing Enter does not discard the voucher.
    ''' </summary>
    Private Sub Cancelar()
        Dim msg As New frmMensaje
        With msg
            .lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
            .cmdNo.Select()
            .ShowDialog()
            If .DialogResult = System.Windows.Forms.DialogResult.Yes Then
                ' Any discount already stored for this sale number, code and date is reset to zero
                ' before the form is cleared.
                If sentdetpc.ModificarDescuento(EmpCodigo, TxtNumVenta.Tag, TxtCodventa.Text, TxtFechaVenta.Tag, 0, 0, UsuCodigo) = False Then
                    Mensaje("Ha ocurrido un error al tratar de modificar")
                End If
                ' Stored authorizations are cleared only when at least one of the due-date, limit
                ' or discount authorizations was granted during this entry.
                If autorizavenci = 1 Or autorizalimi = 1 Or autorizadescu = 1 Then
                    If objAutorizacion.Limpiar(IpMaquina, EmpCodigo, SucCodigo, UsuCodigo) = False Then
                        Mensaje("Ha ocurrido un error al tratar de modificar")
                    End If
                End If

                Button2_Click(Nothing, Nothing)
                dtPresupuestos.Rows.Clear()
                detVentas.Clear()
                Limpiar()
                LimpiarDetalle()
                GroupBox2.Enabled = True
                GroupBox7.Enabled = True
                CheckBox1.Enabled = True

                HabilitarBotones()
                ' CargarDatos is raised before VerificarDatos so the navigation window is fetched
                ' again around Codigos(1) after the form is emptied.
                CargarDatos = True
                VerificarDatos()
                CmdNuevo.Focus()

            End If
        End With
        msg.Dispose()
    End Sub

    ''' <summary>
    ''' Deletion goes through three gates in order: the inventory-date check for every detail line,
    ''' then the chain of dependent-record checks, then user confirmation. The first failing gate
    ''' shows its message and stops.
    ''' </summary>
    Private Sub Eliminar()

        Dim x As Integer
        Dim cant As Integer
        cant = detVentas.Rows.Count

        ' The counter runs from 1, so rows are read at x - 1. An empty detail skips the loop.
        For x = 1 To cant

            ultimoinventario = ""
            ultimoinventario = sentfuncion.fechaUltimoInventario(CLng(detVentas.Rows(x - 1)("codproducto")), TxtSucursal.Tag)
            If ultimoinventario <> "" Then
                ' A sale dated before a product's last inventory cannot be deleted. The first such
                ' product is named and the whole deletion is abandoned.
                If CDate(TxtFechaVenta.Text) < CDate(ultimoinventario) Then
                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + detVentas.Rows(x - 1)("codigo") + "...!") : Exit Sub
                End If
            End If

        Next


        ' Each check asks for the maximum CODVENTA in a related table filtered by this sale. A
        ' result above zero means such a record exists. The checks cover collections, accounting
        ' entry, sales ledger, cash register, ledger link on the sale itself, deliveries and
        ' preparation orders, and only the first match is reported.
        If sentfuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TxtCodventa.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
        ElseIf sentfuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TxtCodventa.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
        ElseIf sentfuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TxtCodventa.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede anular porque ya fue generado en el libro de ventas")
        ElseIf sentfuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TxtCodventa.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja")
        ElseIf sentfuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TxtCodventa.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")
        ElseIf sentfuncion.Maximo("CODVENTA", "VENTASENTREGA WHERE CODVENTA = " & Val(TxtCodventa.Text) & " ") > 0 Then
            Mensaje("Primero debe eliminar la entrega de mercaderias de esta venta")
        ElseIf sentfuncion.Maximo("CODVENTA", "ORDENPREPARACION WHERE CODVENTA = " & Val(TxtCodventa.Text) & " ") > 0 Then
            Mensaje("Primero debe eliminar la orden de preparacion de esta venta")
        Else
            Dim msg As New frmMensaje
            With msg
                .lblMensaje.Text = "Desea eliminar el Comprobante"
                .ShowDialog()
                If .DialogResult = System.Windows.Forms.DialogResult.Yes Then
                    ' The delete receives the current detail and collection tables along with the
                    ' sale code, so they must still hold this sale's data.
                    If objVentas.eliminar(Val(TxtCodventa.Text), SucCodigo, detVentas, detCobranza, UsuCodigo) Then
                        Mensaje("Registro eliminado correctamente")
                        Limpiar()
                        CargarDatos = True
                        VerificarDatos()
                        LimpiarDetalle()
                    Else
                        Mensaje("El registro no se ha eliminado")
                    End If
                End If
            End With
            msg.Dispose()
        End If
        CmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Jumps to the first sale by anchoring the window on Codigos(0) and placing the cursor on its
    ''' first row.
    ''' </summary>
    Sub Primero()
        EstadoDetalle = 0

        Me.Cursor = Cursors.WaitCursor

        ' Codigos(1) is the anchor code VerificarDatos builds the window around, so it must be set
        ' before that call.
        Codigos(1) = Codigos(0)
        VerificarDatos()
        Me.BindingContext(dtRecorrer).Position = 0

        AsignarDataBinds(dtRecorrer)
        Me.Cursor = Cursors.Default


    End Sub
    ''' <summary>
    ''' When the cursor sits on the last loaded row, the window is fetched again around that row's
    ''' code before advancing. Otherwise the move stays inside the current window.
    ''' </summary>
    Sub Siguiente()

        EstadoDetalle = 0

        ' The first column of dtRecorrer holds the sale code used as the new anchor.
        If Me.BindingContext(dtRecorrer).Position = Me.BindingContext(dtRecorrer).Count - 1 Then
            Codigos(1) = dtRecorrer.Rows(Me.BindingContext(dtRecorrer).Position)(0)
            CargarDatos = True
            VerificarDatos()

        End If
        Me.BindingContext(dtRecorrer).Position += 1

        Me.Cursor = Cursors.WaitCursor

        AsignarDataBinds(dtRecorrer)
        Me.Cursor = Cursors.Default

    End Sub
    Sub Anterior()
        EstadoDetalle = 0

        Me.Cursor = Cursors.WaitCursor

        ' Mirror of Siguiente: at the first loaded row, the window is rebuilt around that row's
        ' code before stepping back.
        If Me.BindingContext(dtRecorrer).Position = 0 Then
            Codigos(1) = dtRecorrer.Rows(Me.BindingContext(dtRecorrer).Position)(0)
            CargarDatos = True
            VerificarDatos()
        End If
        ' The binding manager clamps Position to the valid range, so stepping back from 0 stays on
        ' row 0.
        Me.BindingContext(dtRecorrer).Position -= 1
        AsignarDataBinds(dtRecorrer)
        Me.Cursor = Cursors.Default

    End Sub
    Sub Ultimo()
        EstadoDetalle = 0

        Me.Cursor = Cursors.WaitCursor

        ' Codigos(2) is used as the anchor for the end of the list, and the cursor is then placed
        ' on the last row of the new window.
        Codigos(1) = Codigos(2)
        CargarDatos = True
        VerificarDatos()
        Me.BindingContext(dtRecorrer).Position = Me.BindingContext(dtRecorrer).Count - 1

        AsignarDataBinds(dtRecorrer)
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Replaces dtRecorrer with a fresh window of rows around Codigos(1). The same count of 5 goes
    ''' to the query and to the starting position. The form's Tag selects the S or N flag, and the
    ''' anticipo value is passed as its absolute value.
    ''' </summary>
    Sub VerificarDatos()
        dtRecorrer.Clear()

        If CInt(Me.Tag) > 2 Then

            dtRecorrer = objVentas.DTRecorrerCodigoOptimizado(EmpCodigo, tipoprecio, 5, Codigos(1), Tipoventaneta, "N", Math.Abs(Val(VentaAnticipo)))

        Else
            dtRecorrer = objVentas.DTRecorrerCodigoOptimizado(EmpCodigo, tipoprecio, 5, Codigos(1), Tipoventaneta, "S", Math.Abs(Val(VentaAnticipo)))
        End If


        ' If the query returns fewer than six rows, the binding manager clamps this position to
        ' the last row.
        Me.BindingContext(dtRecorrer).Position = 5
        CargarDatos = False

    End Sub


    ''' <summary>
    ''' Binds TxtCodventa to the current row's codventa, then uses that code to fill the form. The
    ''' return lookup runs as a task started only when the header exists. It overlaps with the
    ''' electronic-data query and field filling, and is waited on before the detail is loaded.
    ''' </summary>
    Private Sub AsignarDataBinds(ByRef dslocal As DataTable)

        ' Old bindings are cleared first, because adding a second Text binding to the same control
        ' would throw.
        TxtCodventa.DataBindings.Clear()
        TxtCodventa.DataBindings.Add(New Binding("Text", dslocal, "codventa"))

        dtMoverVentas.Clear()
        dtMoverVentas = objVentas.DTRecorrerDescripcion(Val(TxtCodventa.Text.Trim), EmpCodigo)
        Dim dtDetalleVenta As DataTable = New DataTable
        Dim dtFacturaDE As New DataTable

        ' The task is only created here. Its result lands in dtDetalleVenta, which CargarDetalle
        ' reads after Wait.
        Dim tDevolucion As Task = New Task(Sub()
                                               Dim objSentDevolucion As New SentDevolucion.Devolucion
                                               dtDetalleVenta = objSentDevolucion.verificarDevolucionesConAfecta(New Object() {TxtCodventa.Text})
                                           End Sub)


        ' An unknown code leaves every field as it was, and the return lookup never starts.
        If dtMoverVentas.Rows.Count > 0 Then

            tDevolucion.Start()

            dtFacturaDE = sentfuncion.DatosVentaDE(TxtCodventa.Text)

            TxtMonedaPrincipal.Text = dtMoverVentas.Rows(0)("NUMMONEDA")
            TxtMonedaPrincipal.Tag = dtMoverVentas.Rows(0)("CODMONEDA")
            LblMonedaPrincipal.Text = dtMoverVentas.Rows(0)("DESMONEDA")

            TxtVendedor.Tag = dtMoverVentas.Rows(0)("CODVENDEDOR")
            TxtVendedor.Text = dtMoverVentas.Rows(0)("NUMVENDEDOR")
            LblVendedor.Text = dtMoverVentas.Rows(0)("DESVENDEDOR")
            ' For net-price sales, the vendor label also shows the net discount.
            If Tipoventaneta = 1 Then
                LblVendedor.Text += " " & dtMoverVentas.Rows(0)("DESCUENTONETO")
            End If

            TextBox8.Text = dtMoverVentas.Rows(0)("ESTADO")

            TxtCotizacion1.Text = dtMoverVentas.Rows(0)("COTIZACION1")
            TxtCotizacion2.Text = dtMoverVentas.Rows(0)("COTIZACION2")
            TxtSubTotalExenta.Text = dtMoverVentas.Rows(0)("TOTALEXENTA")
            TxtSubTotalGravada.Text = dtMoverVentas.Rows(0)("TOTALGRAVADA")
            TxtTotalDescuento.Text = dtMoverVentas.Rows(0)("TOTALIVA")
            TxtTipoventa.Text = dtMoverVentas.Rows(0)("TIPOVENTA")
            DecimalMoneda()
            DecimalCotizacion()
            ModalidadPago = dtMoverVentas.Rows(0)("MODALIDADPAGO")

            TxtDescuento.Text = dtMoverVentas.Rows(0)("PORCENTAJEDESCUENTO")

            TxtDirEnvio.Text = dtMoverVentas.Rows(0)("DIRENVIO")


            TxtCondicionVenta.Text = dtMoverVentas.Rows(0)("NUMCONDICION")
            TxtCondicionVenta.Tag = dtMoverVentas.Rows(0)("CODCONDICION")
            LblCondicionVenta.Text = dtMoverVentas.Rows(0)("DESCONDICION")

            PorcentajeAnticipo = dtMoverVentas.Rows(0)("PORCENTAJE_ANTICIPO")

            LblFecgra.Text = dtMoverVentas.Rows(0)("HORAFECGRA")

            TxtCliente.Text = dtMoverVentas.Rows(0)("NUMCLIENTE")
            TxtCliente.Tag = dtMoverVentas.Rows(0)("CODCLIENTE")
            LblCliente.Text = dtMoverVentas.Rows(0)("NOMBRECLIENTE")

            TxtTipoComprobante.Text = dtMoverVentas.Rows(0)("NUMTIPOCOMPRO")
            TxtTipoComprobante.Tag = dtMoverVentas.Rows(0)("CODCOMPROBANTE")

            LblTipoComprobante.Text = dtMoverVentas.Rows(0)("DESCOMPROBANTE")
            TxtNumVenta.Text = dtMoverVentas.Rows(0)("NUMVENTA").ToString.Trim

            TxtFechaVenta.Text = dtMoverVentas.Rows(0)("FECHAVENTA")

            TxtSucursal.Text = dtMoverVentas.Rows(0)("NUMSUCURSAL")
            TxtSucursal.Tag = dtMoverVentas.Rows(0)("CODSUCURSAL")
            LblSucursal.Text = dtMoverVentas.Rows(0)("DESSUCURSAL")
            TxtPresupuestoCompro.Text = dtMoverVentas.Rows(0)("NUMCOMPROPRESU")
            TxtPresupuesto.Text = dtMoverVentas.Rows(0)("NUMPRESUPUESTO")

            TxtObra.Tag = dtMoverVentas.Rows(0)("CODOBRA")
            TxtObra.Text = dtMoverVentas.Rows(0)("NUMOBRA")
            LblObra.Text = dtMoverVentas.Rows(0)("DESOBRA")


            LblNroPresupuesto.Text = TxtPresupuestoCompro.Text
            LblNroPresupuesto.Text = LblNroPresupuesto.Text.Trim & " " & TxtPresupuesto.Text.Trim

            Label36.Text = dtMoverVentas.Rows(0)("USUARIO")

            TxtCondicionPago.Tag = dtMoverVentas.Rows(0)("CONDICIONVENTA")
            TxtCondicionPago.Text = dtMoverVentas.Rows(0)("NUMFORCOBRO")
            LblCondicionPago.Text = dtMoverVentas.Rows(0)("DESFORCOBRO")

            Txt_Transaccion.Tag = dtMoverVentas.Rows(0)("CODTIPOTRANSACCION")
            Txt_Transaccion.Text = dtMoverVentas.Rows(0)("NUMTIPOTRANSACCION")
            LblTipoTransaccion.Text = dtMoverVentas.Rows(0)("DESTIPOTRANSACCION")


            TxtCotizacion1.TextoSQL(TxtCotizacion1.Text)
            TxtCotizacion2.TextoSQL(TxtCotizacion2.Text)
            TxtSubTotalExenta.TextoSQL(TxtSubTotalExenta.Text)
            TxtSubTotalGravada.TextoSQL(TxtSubTotalGravada.Text)
            TxtTotal.TextoSQL(TxtTotal.Text)
            TxtTotalDescuento.TextoSQL(TxtTotalDescuento.Text)
            TxtTotalIva.TextoSQL(TxtTotalIva.Text)
            TxtTotalFactura.TextoSQL(TxtTotalFactura.Text)
            TxtDescuento.TextoSQL(TxtDescuento.Text)

            ' cuentacuota is zeroed so that only what CargaFacturaCobrar counts decides which
            ' radio button is checked.
            cuentacuota = 0
            CargaFacturaCobrar()

            ' Any receivable installments mark the sale as credit with RadioButton2; none marks it
            ' with RadioButton1.
            If cuentacuota > 0 Then
                RadioButton1.Checked = False
                RadioButton2.Checked = True
            Else
                RadioButton1.Checked = True
                RadioButton2.Checked = False
            End If

            IvaPredeterminado()
            Saldocliente()
            ' The electronic-status link shows only when electronic document data exists for this
            ' sale. Its text comes from a separate status lookup.
            If dtFacturaDE.Rows.Count > 0 Then
                LinkLblFacturaDE.Visible = True
                LinkLblFacturaDE.Text = "Estado Comprobante Electronico: " + Configuracion.dSource.GetEstadoComprobante(Val(TxtCodventa.Text.Trim), VentaDE.getDatosTabla())
            Else
                LinkLblFacturaDE.Visible = False
            End If

            ' The electronic data table is kept on the link's Tag even when empty, so later
            ' handlers can read it without querying again.
            LinkLblFacturaDE.Tag = dtFacturaDE

            ' Blocks until the return lookup finishes, so dtDetalleVenta is filled before the
            ' detail grid is built from it.
            tDevolucion.Wait()

            CargarDetalle(dtDetalleVenta)
        End If

    End Sub

End Class
End Namespace
