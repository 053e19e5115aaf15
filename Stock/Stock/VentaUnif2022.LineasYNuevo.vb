' Handles detail-line entry and the new/modify flow of a sales form, plus currency setup and a
' cancellation email for an electronic document. AgregarDetalle validates the product, quantity,
' price and budget limits before the line goes into the detVentas grid. The hidden TxtFocus box
' holds a text marker that TxtFocus_GotFocus reads to pick the next step: "linea" adds the current
' line, "agregarNuevoDetalle()" starts a new one, and "nolimpia", set by any failed check, halts
' the sequence. Nuevo resets the form and presets those markers. Option Compare Text makes string
' comparisons in this file case-insensitive.
Option Compare Text

Imports Emailer
Imports FacturacionElectronica
Imports FacturacionElectronica.Configuracion

Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form

    'Variable para controlar el numero de linea del detalle del datagrid

    Sub AgregarDetalle()
        ' An empty product code ends the add, and the "nolimpia" marker makes TxtFocus_GotFocus
        ' stop after this call instead of moving on.
        If TxtProducto.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TxtFocus.Text = "nolimpia"
            TxtProducto.Focus()
            Exit Sub
        End If

        'Validamos los campos antes de agregar los datos al detalle
        If TxtCantidad.Text = "" Then
            ' Blank quantity and price become 0, so the CDbl checks below reject them as missing
            ' instead of failing to convert an empty string.
            TxtCantidad.Text = 0
        End If

        If TxtProductoPrecio.Text = "" Then
            TxtProductoPrecio.Text = 0
        End If

        If CDbl(TxtCantidad.Text) = 0 Then
            Mensaje("Ingrese la cantidad")
            TxtFocus.Text = "nolimpia"
            TxtCantidad.Focus()
            Exit Sub
        End If

        If CDbl(TxtProductoPrecio.Text) = 0 Then
            Mensaje("Ingrese el Precio de venta")
            TxtFocus.Text = "nolimpia"
            TxtProductoPrecio.Focus()
            Exit Sub
        End If
        ' SI ES UNA VENTA DE ANTICIPO
        If VentaAnticipo Then
            'valida si el monto de la venta no supera al monto del presupuesto
            Dim totalfactura, GravadaBruta, ExBruta, tpresupuesto As Decimal

            ' Totals are shown with "." for thousands and "," for decimals; removing dots and
            ' turning the comma into a dot lets Val parse them, e.g. "1.234,50" becomes "1234.50",
            ' which gives 1234.5.
            totalfactura = Val(TxtTotalFactura.Text.Replace(".", "").Replace(",", "."))
            ExBruta = Val(TxtDetalleExenta.Text.Replace(".", "").Replace(",", "."))
            GravadaBruta = Val(TxtDetalleGravada.Text.Replace(".", "").Replace(",", "."))
            tpresupuesto = Val(TxtTotalPresupuestos.Text.Replace(".", "").Replace(",", "."))

            If EstadoDetalle = 2 Then
                totalfactura = totalfactura - (CDec(detVentas.Rows(Linea - 1)("Exentabruta")) + CDec(detVentas.Rows(Linea - 1)("Gravadabruta")))
                If (totalfactura + ExBruta + GravadaBruta) > tpresupuesto Then
                    Mensaje("El monto de la factura no puede ser mayor que los presupuestos")
                    TxtFocus.Text = "nolimpia"
                    TxtProducto.Focus()
                    Exit Sub
                End If
            Else
                ' The new line's gross amounts are added to the current total; reaching the budget
                ' total exactly is allowed because the test is strictly greater.
                If (totalfactura + ExBruta + GravadaBruta) > tpresupuesto Then
                    Mensaje("El monto de la factura no puede ser mayor que los presupuestos")
                    TxtFocus.Text = "nolimpia"
                    TxtProducto.Focus()
                    Exit Sub
                End If
            End If

        End If

        ' For a sale tied to a budget, the entered quantity is compared with what
        ' ExistenPendientesPorProducto returns for that budget and product.
        If VentaConAnticipo = 1 Then
            ' valida que la cantidad ingresada sea menor o igual a la del presupuesto
            If TxtCantidad.Text.Trim > sentfuncion.ExistenPendientesPorProducto(TxtCodPresupuesto.Tag, TxtProducto.Tag) Then
                Mensaje("La cantidad cargada supera a la cantidad presupuestada.")
                TxtFocus.Text = "nolimpia"
                TxtCantidad.Focus()
                Exit Sub
            End If
        End If

        'hacemos el detalle de ventas
        MakeDataSetVistaSet()
        ' The detail set and its colored table style are rebuilt before the grid is bound again to
        ' detVentas.
        MakeDataStyleConColor()
        DgDetalle.DataSource = detVentas

        ''limpiamos el detalle-----
        If detVentas.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
            TxtCliente.ReadOnly = True
        Else
            DgDetalle.TableStyles.Clear()
            DgDetalle.DataSource = Nothing
        End If

        LimpiarDetalle()
        ' An ultimaLinea of 0 counts as unset and becomes the last row index, so with 3 rows the
        ' current cell moves to row 2, column 0.
        If ultimaLinea = 0 Then
            ultimaLinea = detVentas.Rows.Count - 1
        End If
        Dim end1 As New DataGridCell(ultimaLinea, 0)
        DgDetalle.CurrentCell = end1
    End Sub

    Private Sub TxtFocus_GotFocus(sender As Object, e As EventArgs) Handles TxtFocus.GotFocus
        ' The marker is switched before AgregarDetalle runs, so a successful add leaves
        ' "agregarNuevoDetalle()" in place, and the next If then also runs AgregarNuevoDetalle.
        If TxtFocus.Text = "linea" Then
            TxtFocus.Text = "agregarNuevoDetalle()"
            AgregarDetalle()
            If TxtFocus.Text = "nolimpia" Then Exit Sub
            TxtProducto.Focus()
        End If
        ' The checks run in order on the current text, so one focus event can run both blocks.
        If TxtFocus.Text = "agregarNuevoDetalle()" Then
            AgregarNuevoDetalle()
            TxtProducto.Focus()
        End If
        If TxtFocus.Text = "nolimpia" Then
            TxtProducto.Focus()
        End If
    End Sub

    'Mover el icono que indica en que linea se encuenta el producto
    Sub MoverLinea(ByVal objeto As Object, ByVal Mostrar As Boolean)
        ' Six line controls draw an outline around the given control, brought to front so other
        ' controls do not hide it.
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()
        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar
        ' objeto is late-bound and must expose Location, Width and Height. For a control at (100,
        ' 50), 80 wide and 20 high, the lines trace a closed path from (98, 25) across to x 162,
        ' down to y 48, right to x 179, down to y 68, along y 69 back to x 98, and up again.
        Linea1.SetBounds(objeto.Location.X - 2, objeto.Location.Y - 25, 3, 45)
        Linea2.SetBounds(objeto.Location.X - 2, objeto.Location.Y + 19, objeto.Width + 4, 3)
        Linea3.SetBounds(objeto.Location.X + objeto.Width - 1, objeto.Location.Y - 2, 3, objeto.Height + 2)
        Linea4.SetBounds(objeto.Location.X + objeto.Width - 16, objeto.Location.Y - 2, 15, 3)
        Linea5.SetBounds(objeto.Location.X + objeto.Width - 18, objeto.Location.Y - 25, 3, 25)
        Linea6.SetBounds(objeto.Location.X - 2, objeto.Location.Y - 25, objeto.Width - 16, 3)
    End Sub

    'MONEDAS
    Private Sub MonedaPredeterminadaDolares()
        Try
            TxtMonedaPrincipal.Text = "DL"
            ' The "DL" code is looked up in MONEDA: the Tag gets the currency code, the label its
            ' description, and codmoneda copies the Tag.
            TxtMonedaPrincipal.Tag = sentfuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text.Trim, EmpCodigo, True)
            LblMonedaPrincipal.Text = sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text.Trim, EmpCodigo, True)
            codmoneda = TxtMonedaPrincipal.Tag
            ' Without a rate row for today's date the user is warned and Close is called.
            If Not Verificarcotizacion() Then
                MessageBox.Show("No existe una cotización cargada para la fecha " + DateTime.Now.ToString("dd/MM/yyyy"), "Cotización", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Close()
            End If

            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            ' Any failure in the lookups clears the currency fields and sets the Tag to 0.
            TxtMonedaPrincipal.Tag = 0
            TxtMonedaPrincipal.Text = ""
            LblMonedaPrincipal.Text = ""
        Finally
        End Try
    End Sub

    Private Function Verificarcotizacion() As Boolean
        ' True when Validar_Tabla returns a value above 0 for a COTIZACION row of this currency
        ' dated today, given as dd/MM/yyyy.
        Return sentfuncion.Validar_Tabla("CODMONEDA", "COTIZACION", "CODMONEDA = " & TxtMonedaPrincipal.Tag & " AND FECHAMOVIMIENTO ",
        DateTime.Now.ToString("dd/MM/yyyy"), EmpCodigo, True) > 0
    End Function

    Private Sub Nuevo()
        TxtCondicionVenta.ReadOnly = False
        TxtComisionProfesional.ReadOnly = True
        TxtProfesional.ReadOnly = True

        Limpiar()
        LimpiarDetalle()

        'Cargamos la configuracion de sucursal.
        TxtSucursal.Text = sentfuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        TxtSucursal.Tag = SucCodigo
        LblSucursal.Text = SucDescripcion

        CargarVentasConfig()

        ' ModificaPrecio 0 locks the price box; any other value allows editing.
        If ModificaPrecio = 0 Then
            TxtProductoPrecio.ReadOnly = True
        Else
            TxtProductoPrecio.ReadOnly = False
        End If

        ' The sale date is filled with FunFecha only when the box is blank.
        If TxtFechaVenta.Text = "" Then
            TxtFechaVenta.Text = FunFecha()
        End If

        'Si el iva predeterminado de la empresa es distinta a la del producto cambiamos los valores del iva.
        If CALCIVA = 1 Then
            IvaPredeterminado()
        End If

        'MONEDA PREDETERMINADO
        If MonedaPredeterminada = 0 Then
            ' MonedaPredeterminada 0 selects MonedaPredeterminadaGS; any other value selects the
            ' dollar setup.
            MonedaPredeterminadaGS()
        Else
            MonedaPredeterminadaDolares()
        End If
        TxtDescuento.Text = 0
        ' These markers make the next focus of TxtFocus start a new detail line.
        TxtFocus.Text = "agregarNuevoDetalle()"
        Textfocus2.Text = "agregarcuotas()"
        TextBox8.Text = 0 '/Es el focus del descuento.
        Estado = 0
        TxtTipoventa.Text = 1
        DeshabilitarBotones()
        CmdGrabar.Text = "&Grabar"
        CheckBox1.Enabled = False

        ' When a "PRE" voucher type exists, its code is kept in the Tag; otherwise the Tag is 0
        ' and the text is blank.
        If sentfuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PRE", EmpCodigo) = True Then
            TxtPresupuestoCompro.Text = "PRE"
            TxtPresupuestoCompro.Tag = sentfuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TxtPresupuestoCompro.Text, EmpCodigo, True)

        Else
            TxtPresupuestoCompro.Tag = 0
            TxtPresupuestoCompro.Text = ""
        End If

        'POSICIONAR EL FORMULARIO AL COMBO TIPO COMPROBANTE
        TxtTipoComprobante.Focus()
    End Sub

    Private Sub Modificar()

        Dim valor As Long

        valor = TxtCodventa.Text

        ' A Maximo above 0 means FACTURAAFECTADA holds rows for this sale, that is, collections
        ' are applied, so modification is refused. The WHERE clause is passed inside the table
        ' argument.
        If sentfuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & valor & " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
        Else
            Dim men As New frmMensaje()
            men.lblMensaje.Text = "Desea modificar el Comprobante"
            men.ShowDialog()
            ' Only a Yes answer disables the buttons and switches the save caption to
            ' "&GrabarMod.".
            If (men.DialogResult = DialogResult.Yes) Then
                DeshabilitarBotones()
                CmdGrabar.Text = "&GrabarMod."
            End If
            men.Dispose()
        End If
    End Sub

    Public Sub EnviarCorreoAnulacion(codVenta As Long, cdc As String, codComprobanteSet As Integer)
        ' ISNULL makes the receptor the RUC, or the document number when the RUC is null.
        Dim dt As DataTable = sentfuncion.TraerDataTable("SELECT FECHAHORAEMISION, ISNULL(RucReceptor, numeroDocumentoReceptor) as Receptor, razonSocialReceptor  
FROM VISTA_CABECERA_VENTA_DE WHERE CODVENTA = " & codVenta)

        ' When the view has no header row for the sale, no email is sent.
        If dt.Rows.Count > 0 Then

            Dim receptor As String = dt.Rows(0)("Receptor")
            Dim fecha As String = dt.Rows(0)("FECHAHORAEMISION")
            Dim receptorDensificado As String = dt.Rows(0)("razonSocialReceptor")
            Dim descripcionComp As String = sentfuncion.Descripcion_Tabla("DESCOMPROBANTE", "COMPROBANTESET", "CODCOMPROBANTESET", codComprobanteSet, EmpCodigo, True)
            ' cdc.Substring(11, 13) takes 13 characters from index 11 and is used as the document
            ' number in both the body and the subject.
            Dim HtmlBody As String = sentFunction.GetHTMLBodyCancelacionDE(receptorDensificado, cdc, cdc.Substring(11, 13), fecha, receptor, descripcionComp, sentfuncion.Descripcion_Tabla("NROTIMBRADO", "VENTAS", "CODVENTA", codVenta, EmpCodigo, True), EmpDescripcion)

            ' Recipients come from the client on the form (TxtCliente.Tag), not from codVenta, and
            ' CC and BCC come from the mail configuration.
            Dim destinatario As String = GetCorreos(TxtCliente.Tag)
            Dim correo As New Correo With {
                .Destinatario = destinatario,
                .CC = {FacturacionElectronica.Configuracion.ConfiguracionCorreo.CC},
                .BCC = {FacturacionElectronica.Configuracion.ConfiguracionCorreo.BCC},
                .Asunto = "Notificación de Cancelación de Comprobante Electrónico Nº " & cdc.Substring(11, 13),
                .Adjuntos = {},
                .Body = HtmlBody
            }
            correo.Enviar(FacturacionElectronica.Configuracion.ConfiguracionCorreo, True)
        End If
    End Sub

End Class
End Namespace
