' Handles the sale form's electronic-invoice dispatch, first-due-date calculation, cancel and
' delete actions, and record navigation. Navigation keeps a window of sale codes in dtRecorrer,
' filled by VerificarDatos around the code in Codigos(1); VerificarDatos moves the window to
' position 5. Primero, Siguiente, Anterior and Ultimo move that position, reloading the window
' when they reach its edge or jump to an end. Each then calls AsignarDataBinds, which loads the
' header of the selected sale into the form and fills its detail. Cancel and delete reset the form
' and rebuild the window through VerificarDatos.
Option Compare Text

Imports Funcion.LabelFecha
Imports System.Data
Imports Funcion.Funcion
Imports SentVentas
Imports SentProducto
Imports SentComprobante
Imports SentSucursal
Imports SentClientes
Imports SentTalle
Imports SentColor
Imports SentCondicion
Imports SentDetallePc
Imports sentAutorizacion
Imports SentAjustes
Imports ZalroRex
Imports Funcion
Imports SentPrecioVenta

Namespace stock
Partial Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends the sale to electronic invoicing only when this PC is set for it; otherwise the
    ''' function reaches End Function without a Return and yields the Boolean default False. When
    ''' the PC is set for it, the function returns True after dispatching in either mode.
    ''' </summary>
    Private Function EnviarComprobanteElectronico(ByVal CodVenta As Int64, ByVal CodSucursal As Int16) As Boolean
        If Principal.PCElectronico Then
            Dim DE As FacturacionElectronica.IDocumentoElectronico = New FacturacionElectronica.VentaDE(CShort(Principal.EmpCodigo))

            ' The asynchronous path takes a one-column table of sale codes, so a single sale is
            ' wrapped as a one-row table. The series is the first three characters of the sale
            ' number, so that number needs at least three characters.
            If FacturacionElectronica.Configuracion.config.Asincrono = 1 Then
                Dim dt As DataTable
                dt = FnFE.FuncionFE.makeDataTable("CODVENTA")
                dt.Rows.Add(CodVenta)
                Dim sSerie As String = TxtNumVenta.Text.Trim.Substring(0, 3)
                DE.ProcesarDocumentoElectronicoAsincrono(dt, sSerie, CInt(TxtTipoComprobante.Tag), 0, True)
            Else
                DE.ProcesarDocumentoElectronicoSincrono(CodVenta, True)
            End If
            Return True

        End If
    End Function

    ''' <summary>
    ''' Derives the installment count and the first due date from diasVencimiento. With 90 days the
    ''' quotient is 3, which is whole, so there are 3 installments every 30 days and the first falls
    ''' 30 days after the sale date. With 30 days or less, or a quotient that isn't whole, there are
    ''' 0 installments and the full term is one gap.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0

        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            ' The quotient is tested for a whole number on the next line; only exact multiples of
            ' 30 are split into monthly installments.
            cantidadcuotas = diasVencimiento / 30
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If

        NumericUpDown1.Value = cantidadcuotas
        ' The first due date is the sale date plus the chosen gap, so TxtFechaVenta must hold a
        ' parseable date.
        TextBox22.Text = CDate(TxtFechaVenta.Text).AddDays(frecuencia)
    End Sub

    ''' <summary>
    ''' Nothing changes unless the user answers Yes; the No button gets the focus so that pressing
    ''' Enter keeps the voucher.
    ''' </summary>
    Private Sub Cancelar()
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        frm.cmdNo.Select()
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then

            ' Resets the discount recorded for this voucher to zero before the form is cleared, so
            ' that no discount is left attached to the abandoned entry.
            If Not sentdetpc.ModificarDescuento(Principal.EmpCodigo, TxtNumVenta.Tag, TxtCodventa.Text, TxtFechaVenta.Tag, 0, 0, Principal.UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If

            ' Pending authorizations are cleared only if the expiry, limit or discount
            ' authorization flag was raised during this entry.
            If autorizavenci = 1 Or autorizalimi = 1 Or autorizadescu = 1 Then
                If Not sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo, Principal.UsuCodigo) Then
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
            ' CargarDatos is raised so that VerificarDatos rebuilds the navigation window;
            ' VerificarDatos lowers it again when done.
            CargarDatos = True
            VerificarDatos()

            CmdNuevo.Focus()
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Runs every blocking check before asking for confirmation, and stops at the first one that
    ''' fails. First, no product line may have a last inventory date later than the voucher date.
    ''' </summary>
    Private Sub Eliminar()
        For I = 1 To detVentas.Rows.Count
            ultimoinventario = ""
            ultimoinventario = sentfuncion.fechaUltimoInventario(detVentas.Rows(I - 1)("codproducto"), TxtSucursal.Tag)
            If ultimoinventario <> "" Then
                If CDate(TxtFechaVenta.Text) < CDate(ultimoinventario) Then
                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + detVentas.Rows(I - 1)("codigo") + "...!")
                    Exit Sub
                End If
            End If
        Next
        ' Each check asks Maximo for the highest CODVENTA in a dependent table filtered by this
        ' sale; any value above zero means a linked record exists (collections, accounting entry,
        ' sales ledger, cash, delivery or preparation order), and the sale is kept.
        If sentfuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " + Val(TxtCodventa.Text).ToString + " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
            CmdNuevo.Focus()
            Exit Sub
        End If
        If sentfuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " + Val(TxtCodventa.Text).ToString + " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
            CmdNuevo.Focus()
            Exit Sub
        End If
        If sentfuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " + Val(TxtCodventa.Text).ToString + " ") > 0 Then
            Mensaje("Esta venta no se puede anular porque ya fue generado en el libro de ventas")
            CmdNuevo.Focus()
            Exit Sub
        End If
        If sentfuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " + Val(TxtCodventa.Text).ToString + " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja")
            CmdNuevo.Focus()
            Exit Sub
        End If
        ' This check looks at the sale row itself: a non-null CODCONVENTAS also means the sale is
        ' already in the sales ledger.
        If sentfuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " + Val(TxtCodventa.Text).ToString + " And CODCONVENTAS Is NOT NULL ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")
            CmdNuevo.Focus()
            Exit Sub
        End If

        If sentfuncion.Maximo("CODVENTA", "VENTASENTREGA WHERE CODVENTA = " + Val(TxtCodventa.Text).ToString + " ") > 0 Then
            Mensaje("Primero debe eliminar la entrega de mercaderias de esta venta")
            CmdNuevo.Focus()
            Exit Sub
        End If

        If sentfuncion.Maximo("CODVENTA", "ORDENPREPARACION WHERE CODVENTA = " + Val(TxtCodventa.Text).ToString + " ") > 0 Then
            Mensaje("Primero debe eliminar la orden de preparacion de esta venta")
            CmdNuevo.Focus()
            Exit Sub
        End If

        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea eliminar el Comprobante"
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' The detail and collection tables are passed along with the sale code. After a
            ' successful delete, the header is cleared and the window is rebuilt before the detail
            ' is cleared.
            If sentVentas.eliminar(CLng(Val(TxtCodventa.Text)), Principal.SucCodigo, detVentas, detCobranza, Principal.UsuCodigo) Then
                Mensaje("Registro eliminado correctamente")
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                LimpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        frm.Dispose()
        CmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Jumps to the first code: Codigos(0) becomes the anchor, the window is rebuilt around it, and
    ''' position 0 is bound.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        Me.Cursor = Cursors.WaitCursor
        Codigos(1) = Codigos(0)
        VerificarDatos()
        Me.BindingContext(dtRecorrer).Position = 0
        AsignarDataBinds(dtRecorrer)
        Me.Cursor = Cursors.Default
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        ' At the last row of the window, the current row's code becomes the new anchor and the
        ' window is rebuilt. The increment below then moves from the rebuilt position 5 to 6.
        If Me.BindingContext(dtRecorrer).Position = (Me.BindingContext(dtRecorrer).Count - 1) Then
            Codigos(1) = dtRecorrer.Rows(Me.BindingContext(dtRecorrer).Position).Item(0)
            CargarDatos = True
            VerificarDatos()
        End If
        Me.BindingContext(dtRecorrer).Position += 1
        Me.Cursor = Cursors.WaitCursor
        AsignarDataBinds(dtRecorrer)
        Me.Cursor = Cursors.Default
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        Me.Cursor = Cursors.WaitCursor
        ' Mirrors Siguiente: at position 0 the window is rebuilt around the current code, and the
        ' decrement then lands on position 4.
        If Me.BindingContext(dtRecorrer).Position = 0 Then
            Codigos(1) = dtRecorrer.Rows(Me.BindingContext(dtRecorrer).Position).Item(0)
            CargarDatos = True
            VerificarDatos()
        End If
        Me.BindingContext(dtRecorrer).Position -= 1
        AsignarDataBinds(dtRecorrer)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Jumps to the last code held in Codigos(2) and binds the final row of the rebuilt window.
    ''' </summary>
    Public Sub Ultimo()
        EstadoDetalle = 0
        Me.Cursor = Cursors.WaitCursor
        Codigos(1) = Codigos(2)
        CargarDatos = True
        VerificarDatos()
        Me.BindingContext(dtRecorrer).Position = Me.BindingContext(dtRecorrer).Count - 1
        AsignarDataBinds(dtRecorrer)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Rebuilds dtRecorrer around the code in Codigos(1), passing 5 as a window size. A form Tag
    ''' above 2 sends "N" and any other Tag sends "S". Position 5 is then selected, which is the row
    ''' every navigation method starts from after a reload.
    ''' </summary>
    Public Sub VerificarDatos()
        dtRecorrer.Clear()
        If CInt(Me.Tag) > 2 Then
            dtRecorrer = sentVentas.DTRecorrerCodigoOptimizado(Principal.EmpCodigo, tipoprecio, 5, Codigos(1), Tipoventaneta, "N", Math.Abs(Val(VentaAnticipo)))
        Else
            dtRecorrer = sentVentas.DTRecorrerCodigoOptimizado(Principal.EmpCodigo, tipoprecio, 5, Codigos(1), Tipoventaneta, "S", Math.Abs(Val(VentaAnticipo)))
        End If


        Me.BindingContext(dtRecorrer).Position = 5
        CargarDatos = False
    End Sub
    ''' <summary>
    ''' TxtCodventa is rebound to the codventa column so that its Text follows the current position.
    ''' That code is then used to load the sale header into dtMoverVentas. If no header row comes
    ''' back, the form is left unchanged.
    ''' </summary>
    Private Sub AsignarDataBinds(ByRef dslocal As DataTable)

        TxtCodventa.DataBindings.Clear()
        TxtCodventa.DataBindings.Add(New Binding("Text", dslocal, "codventa"))
        dtMoverVentas.Clear()
        dtMoverVentas = sentVentas.DTRecorrerDescripcion(Val(TxtCodventa.Text.Trim), Principal.EmpCodigo)

        Dim Dt As DataTable = New DataTable

        Dim Dtdtcargado As DataTable = New DataTable


        ' The detail load is created here but starts only when a header exists, so it runs while
        ' the header fields are filled on this thread.
        Dim tskCargoDetalle As Task = New Task(Sub() Me.CargarDetalle(Dt))

        If dtMoverVentas.Rows.Count > 0 Then
            tskCargoDetalle.Start()
            Dtdtcargado = sentfuncion.DatosVentaDE(TxtCodventa.Text)
            TxtMonedaPrincipal.Text = dtMoverVentas.Rows(0).Item("NUMMONEDA")
            TxtMonedaPrincipal.Tag = dtMoverVentas.Rows(0).Item("CODMONEDA")
            LblMonedaPrincipal.Text = dtMoverVentas.Rows(0).Item("DESMONEDA")
            TxtVendedor.Tag = dtMoverVentas.Rows(0).Item("CODVENDEDOR")
            TxtVendedor.Text = dtMoverVentas.Rows(0).Item("NUMVENDEDOR")
            LblVendedor.Text = dtMoverVentas.Rows(0).Item("DESVENDEDOR")
            ' For net-price sales the vendor label also shows that vendor's net discount.
            If Tipoventaneta = 1 Then
                LblVendedor.Text += (" " & dtMoverVentas.Rows(0).Item("DESCUENTONETO"))
            End If
            TextBox8.Text = dtMoverVentas.Rows(0).Item("ESTADO")
            TxtCotizacion1.Text = dtMoverVentas.Rows(0).Item("COTIZACION1")
            TxtCotizacion2.Text = dtMoverVentas.Rows(0).Item("COTIZACION2")
            TxtSubTotalExenta.Text = dtMoverVentas.Rows(0).Item("TOTALEXENTA")
            TxtSubTotalGravada.Text = dtMoverVentas.Rows(0).Item("TOTALGRAVADA")
            TxtTotalDescuento.Text = dtMoverVentas.Rows(0).Item("TOTALIVA")
            TxtTipoventa.Text = dtMoverVentas.Rows(0).Item("TIPOVENTA")
            DecimalMoneda()
            DecimalCotizacion()
            ModalidadPago = dtMoverVentas.Rows(0).Item("MODALIDADPAGO")
            TxtDescuento.Text = dtMoverVentas.Rows(0).Item("PORCENTAJEDESCUENTO")
            TxtCondicionVenta.Text = dtMoverVentas.Rows(0).Item("NUMCONDICION")
            TxtCondicionVenta.Tag = dtMoverVentas.Rows(0).Item("CODCONDICION")
            LblCondicionVenta.Text = dtMoverVentas.Rows(0).Item("DESCONDICION")
            LblFecgra.Text = dtMoverVentas.Rows(0).Item("HORAFECGRA")
            TxtCliente.Text = dtMoverVentas.Rows(0).Item("NUMCLIENTE")
            TxtCliente.Tag = dtMoverVentas.Rows(0).Item("CODCLIENTE")
            LblCliente.Text = dtMoverVentas.Rows(0).Item("NOMBRECLIENTE")
            TxtTipoComprobante.Text = dtMoverVentas.Rows(0).Item("NUMTIPOCOMPRO")
            TxtTipoComprobante.Tag = dtMoverVentas.Rows(0).Item("CODCOMPROBANTE")
            LblTipoComprobante.Text = dtMoverVentas.Rows(0).Item("DESCOMPROBANTE")
            TxtNumVenta.Text = dtMoverVentas.Rows(0).Item("NUMVENTA").ToString.Trim
            TxtFechaVenta.Text = dtMoverVentas.Rows(0).Item("FECHAVENTA")
            TxtSucursal.Text = dtMoverVentas.Rows(0).Item("NUMSUCURSAL")
            TxtSucursal.Tag = dtMoverVentas.Rows(0).Item("CODSUCURSAL")
            LblSucursal.Text = dtMoverVentas.Rows(0).Item("DESSUCURSAL")
            TxtPresupuestoCompro.Text = dtMoverVentas.Rows(0).Item("NUMCOMPROPRESU")
            TxtPresupuesto.Text = dtMoverVentas.Rows(0).Item("NUMPRESUPUESTO")
            TxtObra.Tag = dtMoverVentas.Rows(0).Item("CODOBRA")
            TxtObra.Text = dtMoverVentas.Rows(0).Item("NUMOBRA")
            LblObra.Text = dtMoverVentas.Rows(0).Item("DESOBRA")
            LblNroPresupuesto.Text = TxtPresupuestoCompro.Text
            LblNroPresupuesto.Text = LblNroPresupuesto.Text.Trim + " " + TxtPresupuesto.Text.Trim
            Label36.Text = dtMoverVentas.Rows(0).Item("USUARIO")
            TxtCondicionPago.Tag = dtMoverVentas.Rows(0).Item("CONDICIONVENTA")
            TxtCondicionPago.Text = dtMoverVentas.Rows(0).Item("NUMFORCOBRO")
            LblCondicionPago.Text = dtMoverVentas.Rows(0).Item("DESFORCOBRO")
            Txt_Transaccion.Tag = dtMoverVentas.Rows(0).Item("CODTIPOTRANSACCION")
            Txt_Transaccion.Text = dtMoverVentas.Rows(0).Item("NUMTIPOTRANSACCION")
            LblTipoTransaccion.Text = dtMoverVentas.Rows(0).Item("DESTIPOTRANSACCION")
            TxtCotizacion1.TextoSQL(TxtCotizacion1.Text)
            TxtCotizacion2.TextoSQL(TxtCotizacion2.Text)
            TxtSubTotalExenta.TextoSQL(TxtSubTotalExenta.Text)
            TxtSubTotalGravada.TextoSQL(TxtSubTotalGravada.Text)
            TxtTotal.TextoSQL(TxtTotal.Text)
            TxtTotalDescuento.TextoSQL(TxtTotalDescuento.Text)
            TxtTotalIva.TextoSQL(TxtTotalIva.Text)
            TxtTotalFactura.TextoSQL(TxtTotalFactura.Text)
            TxtDescuento.TextoSQL(TxtDescuento.Text)
            ' The counter is reset before CargaFacturaCobrar; any count left above zero selects
            ' the second radio option, and zero selects the first.
            cuentacuota = 0
            CargaFacturaCobrar()

            If cuentacuota > 0 Then
                RadioButton1.Checked = False
                RadioButton2.Checked = True
            Else
                RadioButton1.Checked = True
                RadioButton2.Checked = False
            End If

            IvaPredeterminado()

            Saldocliente()

            ' Label status for electronic-invoice data: "OK" unless a column is null, which shows
            ' "Verificar" and stops the scan. Otherwise "Rechazado" is shown when the second
            ' column reads RECHAZADO, compared in upper case.
            If Dtdtcargado.Rows.Count > 0 Then
                LinkLblFacturaDE.Visible = True
                LinkLblFacturaDE.Text = "Datos Factura Electrónica (OK)"
                For n As Integer = 0 To Dtdtcargado.Columns.Count - 1

                    If IsDBNull(Dtdtcargado.Rows(0).Item(n)) Then
                        LinkLblFacturaDE.Text = "Datos Factura Electrónica (Verificar)"
                        Exit For
                    End If

                    If Dtdtcargado.Rows(0).Item(1).ToString.ToUpper = "RECHAZADO" Then
                        LinkLblFacturaDE.Text = "Datos Factura Electrónica (Rechazado)"
                    End If
                Next
            Else
                LinkLblFacturaDE.Visible = False
            End If

            ' The raw electronic-invoice table is stored on the link label, so its click handler
            ' can use it without querying again.
            LinkLblFacturaDE.Tag = Dtdtcargado
            ' The background detail load must finish before CargarDetalle runs again here on the
            ' form's thread with the same table.
            tskCargoDetalle.Wait()
            CargarDetalle(Dt)

        End If
    End Sub

End Class


End Namespace
